<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBackUp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBackUp))
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.LblProcessCount = New System.Windows.Forms.Label
        Me.imgFish = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Radiodate = New System.Windows.Forms.RadioButton
        Me.RadioDay = New System.Windows.Forms.RadioButton
        Me.RadioWeekDay = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TxtFile = New System.Windows.Forms.TextBox
        Me.ChkOld = New System.Windows.Forms.CheckBox
        Me.TxtFile1 = New System.Windows.Forms.TextBox
        Me.CmdBrowse = New System.Windows.Forms.Button
        Me.CmdBrowse1 = New System.Windows.Forms.Button
        Me.cmdLogFileClear = New System.Windows.Forms.Button
        Me.cmdBackUp = New System.Windows.Forms.Button
        Me.cmdTempFileClear = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.ChkDataSyncronize = New System.Windows.Forms.CheckBox
        Me.LblProcessing = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtTimeOut = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.CboDatabase = New System.Windows.Forms.ListView
        Me.Label4 = New System.Windows.Forms.Label
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SKFolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.TableLayoutPanel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel4.ColumnCount = 7
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Panel2, 5, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label6, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label7, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.TxtFile, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.ChkOld, 6, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TxtFile1, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.CmdBrowse, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.CmdBrowse1, 3, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.cmdLogFileClear, 4, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cmdBackUp, 4, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.cmdTempFileClear, 3, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.CmdExit, 4, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.ChkDataSyncronize, 6, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.LblProcessing, 2, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Panel3, 6, 2)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 511)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 3
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 14.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(1244, 110)
        Me.TableLayoutPanel4.TabIndex = 21
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.LblProcessCount)
        Me.Panel2.Controls.Add(Me.imgFish)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(997, 3)
        Me.Panel2.Name = "Panel2"
        Me.TableLayoutPanel4.SetRowSpan(Me.Panel2, 3)
        Me.Panel2.Size = New System.Drawing.Size(94, 104)
        Me.Panel2.TabIndex = 607
        '
        'LblProcessCount
        '
        Me.LblProcessCount.BackColor = System.Drawing.Color.White
        Me.LblProcessCount.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProcessCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblProcessCount.Location = New System.Drawing.Point(28, 40)
        Me.LblProcessCount.Name = "LblProcessCount"
        Me.LblProcessCount.Size = New System.Drawing.Size(34, 21)
        Me.LblProcessCount.TabIndex = 311
        Me.LblProcessCount.Text = "100%"
        Me.LblProcessCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblProcessCount.Visible = False
        '
        'imgFish
        '
        Me.imgFish.BackColor = System.Drawing.Color.White
        Me.imgFish.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgFish.Image = My.Resources.Resources.SKgreen
        Me.imgFish.Location = New System.Drawing.Point(8, 22)
        Me.imgFish.Name = "imgFish"
        Me.imgFish.Size = New System.Drawing.Size(76, 58)
        Me.imgFish.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgFish.TabIndex = 310
        Me.imgFish.TabStop = False
        Me.imgFish.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Radiodate)
        Me.Panel1.Controls.Add(Me.RadioDay)
        Me.Panel1.Controls.Add(Me.RadioWeekDay)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.TableLayoutPanel4.SetRowSpan(Me.Panel1, 3)
        Me.Panel1.Size = New System.Drawing.Size(94, 104)
        Me.Panel1.TabIndex = 606
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(3, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 388
        Me.Label5.Text = "BACKUP TYPE"
        '
        'Radiodate
        '
        Me.Radiodate.AutoSize = True
        Me.Radiodate.BackColor = System.Drawing.Color.Transparent
        Me.Radiodate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Radiodate.ForeColor = System.Drawing.Color.Blue
        Me.Radiodate.Location = New System.Drawing.Point(3, 28)
        Me.Radiodate.Name = "Radiodate"
        Me.Radiodate.Size = New System.Drawing.Size(54, 17)
        Me.Radiodate.TabIndex = 389
        Me.Radiodate.Text = "DATE"
        Me.Radiodate.UseVisualStyleBackColor = False
        '
        'RadioDay
        '
        Me.RadioDay.AutoSize = True
        Me.RadioDay.BackColor = System.Drawing.Color.Transparent
        Me.RadioDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioDay.ForeColor = System.Drawing.Color.Blue
        Me.RadioDay.Location = New System.Drawing.Point(3, 54)
        Me.RadioDay.Name = "RadioDay"
        Me.RadioDay.Size = New System.Drawing.Size(47, 17)
        Me.RadioDay.TabIndex = 390
        Me.RadioDay.Text = "DAY"
        Me.RadioDay.UseVisualStyleBackColor = False
        '
        'RadioWeekDay
        '
        Me.RadioWeekDay.AutoSize = True
        Me.RadioWeekDay.BackColor = System.Drawing.Color.Transparent
        Me.RadioWeekDay.Checked = True
        Me.RadioWeekDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioWeekDay.ForeColor = System.Drawing.Color.Blue
        Me.RadioWeekDay.Location = New System.Drawing.Point(3, 80)
        Me.RadioWeekDay.Name = "RadioWeekDay"
        Me.RadioWeekDay.Size = New System.Drawing.Size(82, 17)
        Me.RadioWeekDay.TabIndex = 391
        Me.RadioWeekDay.TabStop = True
        Me.RadioWeekDay.Text = "WEEK DAY"
        Me.RadioWeekDay.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 17.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(103, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 38)
        Me.Label6.TabIndex = 392
        Me.Label6.Text = "PATH"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 17.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(103, 38)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 36)
        Me.Label7.TabIndex = 393
        Me.Label7.Text = "PATH1"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtFile
        '
        Me.TxtFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 17.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFile.Location = New System.Drawing.Point(203, 3)
        Me.TxtFile.Name = "TxtFile"
        Me.TxtFile.Size = New System.Drawing.Size(588, 33)
        Me.TxtFile.TabIndex = 398
        '
        'ChkOld
        '
        Me.ChkOld.AutoSize = True
        Me.ChkOld.BackColor = System.Drawing.Color.Transparent
        Me.ChkOld.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChkOld.ForeColor = System.Drawing.Color.Blue
        Me.ChkOld.Location = New System.Drawing.Point(1097, 3)
        Me.ChkOld.Name = "ChkOld"
        Me.ChkOld.Size = New System.Drawing.Size(144, 32)
        Me.ChkOld.TabIndex = 394
        Me.ChkOld.Text = "OLD"
        Me.ChkOld.UseVisualStyleBackColor = False
        '
        'TxtFile1
        '
        Me.TxtFile1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFile1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtFile1.Font = New System.Drawing.Font("Microsoft Sans Serif", 17.0!)
        Me.TxtFile1.Location = New System.Drawing.Point(203, 41)
        Me.TxtFile1.Name = "TxtFile1"
        Me.TxtFile1.Size = New System.Drawing.Size(588, 33)
        Me.TxtFile1.TabIndex = 399
        '
        'CmdBrowse
        '
        Me.CmdBrowse.BackColor = System.Drawing.Color.Transparent
        Me.CmdBrowse.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdBrowse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdBrowse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdBrowse.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdBrowse.ForeColor = System.Drawing.Color.Blue
        Me.CmdBrowse.Location = New System.Drawing.Point(797, 3)
        Me.CmdBrowse.Name = "CmdBrowse"
        Me.CmdBrowse.Size = New System.Drawing.Size(94, 32)
        Me.CmdBrowse.TabIndex = 400
        Me.CmdBrowse.Text = "BROWSE"
        Me.CmdBrowse.UseVisualStyleBackColor = False
        '
        'CmdBrowse1
        '
        Me.CmdBrowse1.BackColor = System.Drawing.Color.Transparent
        Me.CmdBrowse1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdBrowse1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdBrowse1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdBrowse1.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdBrowse1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdBrowse1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdBrowse1.ForeColor = System.Drawing.Color.Blue
        Me.CmdBrowse1.Location = New System.Drawing.Point(797, 41)
        Me.CmdBrowse1.Name = "CmdBrowse1"
        Me.CmdBrowse1.Size = New System.Drawing.Size(94, 30)
        Me.CmdBrowse1.TabIndex = 401
        Me.CmdBrowse1.Text = "BROWSE"
        Me.CmdBrowse1.UseVisualStyleBackColor = False
        '
        'cmdLogFileClear
        '
        Me.cmdLogFileClear.BackColor = System.Drawing.Color.Transparent
        Me.cmdLogFileClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdLogFileClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdLogFileClear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdLogFileClear.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdLogFileClear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdLogFileClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLogFileClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLogFileClear.ForeColor = System.Drawing.Color.Blue
        Me.cmdLogFileClear.Location = New System.Drawing.Point(897, 3)
        Me.cmdLogFileClear.Name = "cmdLogFileClear"
        Me.cmdLogFileClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLogFileClear.Size = New System.Drawing.Size(94, 32)
        Me.cmdLogFileClear.TabIndex = 402
        Me.cmdLogFileClear.Text = "&LOG CLEAR"
        Me.cmdLogFileClear.UseVisualStyleBackColor = False
        '
        'cmdBackUp
        '
        Me.cmdBackUp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBackUp.BackColor = System.Drawing.Color.Transparent
        Me.cmdBackUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBackUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBackUp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdBackUp.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdBackUp.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdBackUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBackUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBackUp.ForeColor = System.Drawing.Color.Blue
        Me.cmdBackUp.Location = New System.Drawing.Point(897, 41)
        Me.cmdBackUp.Name = "cmdBackUp"
        Me.cmdBackUp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBackUp.Size = New System.Drawing.Size(94, 30)
        Me.cmdBackUp.TabIndex = 404
        Me.cmdBackUp.Text = "&BACKUP"
        Me.cmdBackUp.UseVisualStyleBackColor = False
        '
        'cmdTempFileClear
        '
        Me.cmdTempFileClear.BackColor = System.Drawing.Color.Transparent
        Me.cmdTempFileClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdTempFileClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdTempFileClear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdTempFileClear.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdTempFileClear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdTempFileClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTempFileClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTempFileClear.ForeColor = System.Drawing.Color.Blue
        Me.cmdTempFileClear.Location = New System.Drawing.Point(797, 77)
        Me.cmdTempFileClear.Name = "cmdTempFileClear"
        Me.cmdTempFileClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTempFileClear.Size = New System.Drawing.Size(94, 30)
        Me.cmdTempFileClear.TabIndex = 403
        Me.cmdTempFileClear.Text = "&TMP_CLEAR"
        Me.cmdTempFileClear.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Location = New System.Drawing.Point(897, 77)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(94, 30)
        Me.CmdExit.TabIndex = 405
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'ChkDataSyncronize
        '
        Me.ChkDataSyncronize.AutoSize = True
        Me.ChkDataSyncronize.BackColor = System.Drawing.Color.Transparent
        Me.ChkDataSyncronize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChkDataSyncronize.ForeColor = System.Drawing.Color.Blue
        Me.ChkDataSyncronize.Location = New System.Drawing.Point(1097, 41)
        Me.ChkDataSyncronize.Name = "ChkDataSyncronize"
        Me.ChkDataSyncronize.Size = New System.Drawing.Size(144, 30)
        Me.ChkDataSyncronize.TabIndex = 397
        Me.ChkDataSyncronize.Text = "DATA SYNCRONIZE"
        Me.ChkDataSyncronize.UseVisualStyleBackColor = False
        '
        'LblProcessing
        '
        Me.LblProcessing.BackColor = System.Drawing.Color.Transparent
        Me.LblProcessing.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblProcessing.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProcessing.ForeColor = System.Drawing.Color.Blue
        Me.LblProcessing.Location = New System.Drawing.Point(203, 74)
        Me.LblProcessing.Name = "LblProcessing"
        Me.LblProcessing.Size = New System.Drawing.Size(588, 36)
        Me.LblProcessing.TabIndex = 608
        Me.LblProcessing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.TxtTimeOut)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(1097, 77)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(144, 30)
        Me.Panel3.TabIndex = 609
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(3, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 20)
        Me.Label8.TabIndex = 395
        Me.Label8.Text = "TIME"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtTimeOut
        '
        Me.TxtTimeOut.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTimeOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtTimeOut.Location = New System.Drawing.Point(50, 2)
        Me.TxtTimeOut.Name = "TxtTimeOut"
        Me.TxtTimeOut.Size = New System.Drawing.Size(94, 26)
        Me.TxtTimeOut.TabIndex = 396
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.CboDatabase, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 47)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 574.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1244, 574)
        Me.TableLayoutPanel2.TabIndex = 22
        '
        'CboDatabase
        '
        Me.CboDatabase.AllowColumnReorder = True
        Me.CboDatabase.AllowDrop = True
        Me.CboDatabase.AutoArrange = False
        Me.CboDatabase.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDatabase.BackgroundImageTiled = True
        Me.CboDatabase.CheckBoxes = True
        Me.CboDatabase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CboDatabase.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDatabase.ForeColor = System.Drawing.Color.Black
        Me.CboDatabase.FullRowSelect = True
        Me.CboDatabase.GridLines = True
        Me.CboDatabase.LabelEdit = True
        Me.CboDatabase.Location = New System.Drawing.Point(3, 3)
        Me.CboDatabase.Name = "CboDatabase"
        Me.CboDatabase.Size = New System.Drawing.Size(1238, 568)
        Me.CboDatabase.TabIndex = 193
        Me.CboDatabase.UseCompatibleStateImageBehavior = False
        Me.CboDatabase.View = System.Windows.Forms.View.Details
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(357, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "To Date"
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Navy
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 7)
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1238, 47)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "DATABASE UTILITIES"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 175.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1244, 47)
        Me.TableLayoutPanel1.TabIndex = 19
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'FrmBackUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 621)
        Me.Controls.Add(Me.TableLayoutPanel4)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmBackUp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DATABASE UTILITIES"
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents CboDatabase As System.Windows.Forms.ListView
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Radiodate As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDay As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWeekDay As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ChkOld As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtTimeOut As System.Windows.Forms.TextBox
    Friend WithEvents ChkDataSyncronize As System.Windows.Forms.CheckBox
    Friend WithEvents TxtFile As System.Windows.Forms.TextBox
    Friend WithEvents TxtFile1 As System.Windows.Forms.TextBox
    Friend WithEvents CmdBrowse As System.Windows.Forms.Button
    Friend WithEvents CmdBrowse1 As System.Windows.Forms.Button
    Public WithEvents cmdLogFileClear As System.Windows.Forms.Button
    Public WithEvents cmdTempFileClear As System.Windows.Forms.Button
    Public WithEvents cmdBackUp As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LblProcessCount As System.Windows.Forms.Label
    Friend WithEvents imgFish As System.Windows.Forms.PictureBox
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKFolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LblProcessing As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
End Class
