Imports System
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataGridView
Imports C1.Win.C1FlexGrid
Imports System.Drawing
Imports System.Drawing.Font
Imports System.Drawing.Rectangle
Imports System.Drawing.SolidBrush
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D.GraphicsPath
Imports System.Math

Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints one page per call. Each call resumes at the grid row after currow and sets
    ''' e.HasMorePages while TotalRecord is still above zero. Before the first page, currow must
    ''' point at the row before the first data row and TotalRecord must hold the number of rows
    ''' whose Sele is "Y". Both are form-level and carry over from page to page. There are three
    ''' layouts: a detailed full-page slip for three company codes, compact slips four to a page,
    ''' and cover slips (CoverPrint) positioned by the TxtLeft/TxtTop margins, one per page.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim DtFrom As String
        Dim DtTo As String
        Dim CurStaff As String
        Dim CountR As Integer
        Dim PrintStr As String
        Dim CCode As String
        Dim WNam As String
        Dim pn As Pen

        Dim XMove As Integer
        Dim YMove As Integer

        Dim IN_String As String

        Dim StrBlankO As String
        Dim StrTotal As String
        Dim StrBlank As String
        Dim SqlStr As String
        Dim LastNO As String
        Dim FDate As String
        Dim TDate As String
        Dim Moc As String
        Dim BankName As String
        Dim DepartMent As String

        Dim M As Integer

        ' LeftMargin is added to every x position of the slip being drawn, so a slot or the cover
        ' is moved by this one value. TopMargin is added to the rule and divider positions of the
        ' detailed slip; text rows use LnC1 instead.
        Dim LeftMargin As Integer
        Dim TopMargin As Integer
        Dim ColVal1 As Integer

        ' The fonts are locals, so each PrintPage call starts with all of them set to Nothing. The
        ' detailed and cover paths create their own set for the slip they draw, and Line3 disposes
        ' whichever ones exist.
        Dim aFont As System.Drawing.Font
        Dim aFont1 As System.Drawing.Font
        Dim aFont2 As System.Drawing.Font
        Dim aFont3 As System.Drawing.Font
        Dim aFont4 As System.Drawing.Font
        Dim aFont5 As System.Drawing.Font
        Dim aFont6 As System.Drawing.Font
        Dim aFont7 As System.Drawing.Font
        Dim aFont8 As System.Drawing.Font
        Dim aFont9 As System.Drawing.Font

        ' LnCnt is the row counter inside the current slip. A row's y position is LnCnt times the
        ' layout's pitch (18 on the detailed slip, 20 on the compact slip and 25 on the cover)
        ' plus LnC1.
        Dim LnCnt As Integer
        ' LnC1 is the fixed y offset added to every text row. It is 16 for the detailed and
        ' compact slips, and -24 for the cover, whose rows also add TxtTop.
        Dim LnC1 As Integer
        ' RowNo walks the grid rows of MsfReport, starting one past currow. It is copied into
        ' currow when a page ends, so the next call resumes after the last printed row.
        Dim RowNo As Integer
        Dim CnC As Integer
        Dim CnC1 As Integer
        ' Z centres, ZR right-aligns and LnPoint left-aligns text inside the RD rectangle. Only
        ' the detailed path creates and uses them, because it is the only path that draws into
        ' rectangles rather than at points.
        Dim Z As System.Drawing.StringFormat
        Dim ZR As System.Drawing.StringFormat
        Dim LnPoint As System.Drawing.StringFormat

        ' RD is the layout box for each DrawString on the detailed slip. Its width sets where
        ' centred or right-aligned text lands, and its height lets longer text wrap inside it.
        Dim RD As System.Drawing.RectangleF
        Dim TxtCenter As Integer
        Dim strcash As String
        Dim strcheque As String
        Dim DrTotal As String

        Dim FNaN As String

        ' LnH records the top y of the block whose vertical dividers are drawn next. It is set
        ' before a block's rows are printed and read once the block's closing rule is known.
        Dim LnH As Integer

        Dim BANKSTR As String
        ' COMP and ADDR are the two heading lines drawn at the top of compact and cover slips.
        ' They stay unset for the company codes whose slips skip the heading.
        Dim COMP As String
        Dim ADDR As String

        ' Cells are read by column name. Appending "" turns an empty cell into "", which Val reads
        ' as 0, so missing amounts print as zero or blank.
        With MsfReport
            ' LSet pads COMP and ADDR to 50 and 53 characters and cuts longer values to that
            ' length.
            If UCase(Trim(conset.compcode)) = "SOLRERA" Or UCase(Trim(conset.compcode)) = "ANNA0" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "HOANN" Then
                ' LSet pads the fixed name to the full width. "SAMPLE TRADERS" is 14 characters,
                ' so 36 spaces follow it to make 50, and the 21-character address gets 32 spaces
                ' to make 53.
                COMP = LSet("SAMPLE TRADERS", 50)
                ADDR = LSet("MAIN TOWN, RIVER CITY", 53)
            ElseIf UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Or UCase(Trim(conset.compcode)) = "SRR50" Or UCase(Trim(conset.compcode)) = "SRRA2" Or UCase(Trim(conset.compcode)) = "SRR76" Or UCase(Trim(conset.compcode)) = "SRR55" Or UCase(Trim(conset.compcode)) = "SRR74" Or UCase(Trim(conset.compcode)) = "SRR54" Or UCase(Trim(conset.compcode)) = "KPAYR" Then
            Else
                ' Any company code outside both lists takes its heading from conset.COM and
                ' conset.city rather than from fixed text.
                COMP = LSet(conset.COM, 50)
                ADDR = LSet(conset.city, 53)
            End If

            ' One black pen of width 1 draws every border, rule and divider on the page. It is
            ' disposed at Line3 whichever layout was printed.
            pn = New Pen(System.Drawing.Color.Black, 1)
            LnCnt = 0
            TopMargin = 0
            ' LnC1 starts at 16, the offset shared by the detailed and compact slips. The cover
            ' branch replaces it with its own value before drawing.
            LnC1 = 16
            ' CountR is a local, so the four-per-page slot count starts from zero on every page.
            ' The slot positions below depend on it.
            CountR = 0
            Moc = "MONTH : " & Format(DtpToDate.Value, "MMM/yyyy")

            ' The last grid row is never printed; the loop stops at Rows.Count - 2.
            For RowNo = currow + 1 To .Rows.Count - 2
                ' Only rows whose Sele cell is "Y" print. Other rows are skipped without touching
                ' TotalRecord.
                If .Item(RowNo, "Sele") = "Y" Then
                    ' This is decremented as soon as a selected row is reached, before the row is
                    ' drawn. After the last selected row it is zero, so no further page is
                    ' requested.
                    TotalRecord = TotalRecord - 1
                    ' CoverPrint is not local and chooses the layout for the whole job. When it is
                    ' set, each selected row goes to the cover branch at the end of this loop.
                    ' Otherwise the company code picks the detailed or the compact slip.
                    If Not CoverPrint Then
                        ' Only these three codes get the detailed full-page slip; every other code
                        ' falls to the compact layout. These codes are also in the no-heading
                        ' list, so COMP and ADDR are never used on this path.
                        If UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Then
                            ' CountR is zeroed and then raised to 1, so every detailed slip takes
                            ' the first-slot values in the tests that follow.
                            CountR = 0
                            CountR = CountR + 1
                            LnC1 = 16
                            If CountR = 1 Or CountR = 3 Then
                                LeftMargin = 10
                            Else
                                LeftMargin = 575
                            End If
                            LnCnt = 0
                            If CountR = 3 Or CountR = 4 Then
                                LnCnt = 15
                            End If
                            ' The slot values set above are overwritten here. The detailed slip
                            ' always uses LeftMargin 0 and TopMargin 10 and fills the page inside
                            ' the border drawn below.
                            LeftMargin = 24
                            LeftMargin = 0
                            TopMargin = 10

                            LnPoint = New System.Drawing.StringFormat
                            LnPoint.Alignment = System.Drawing.StringAlignment.Near
                            ZR = New System.Drawing.StringFormat
                            ZR.Alignment = System.Drawing.StringAlignment.Far
                            Z = New System.Drawing.StringFormat
                            Z.Alignment = System.Drawing.StringAlignment.Center
                            RD = New System.Drawing.RectangleF(80, 0, 150, 15)
                            CnC = 0
                            CnC1 = 0
                            ' The detailed slip draws with aFont3 for body text, aFont5 for
                            ' captions and totals, aFont7 for the title and the Earnings and
                            ' Deductions headings, and aFont8 for the store name. These are new
                            ' objects on each call.
                            aFont = New Font("Calibri", 8, FontStyle.Regular)
                            aFont2 = New Font("Calibri", 6, FontStyle.Bold)
                            aFont3 = New Font("Calibri", 10, FontStyle.Regular)
                            aFont4 = New Font("Calibri", 12, FontStyle.Bold)
                            aFont5 = New Font("Calibri", 10, FontStyle.Bold)
                            aFont6 = New Font("Calibri", 12, FontStyle.Bold)
                            aFont7 = New Font("Calibri", 14, FontStyle.Bold)
                            aFont8 = New Font("Times New Roman", 16, FontStyle.Bold)
                            aFont9 = New Font("Times New Roman", 22, FontStyle.Bold)
                            aFont1 = New Font("Calibri", 8, FontStyle.Bold)
                            LnH = 0
                            ' The border runs from (5,5) to (545,800). M and ColVal1 are its right
                            ' and bottom edges, and every horizontal rule below ends at x 545 to
                            ' meet it.
                            XMove = 5
                            YMove = 5
                            ColVal1 = 800
                            M = 545

                            ' The left edge passes XMove as both its start x and its start y.
                            ' Because XMove and YMove are both 5, it meets the top edge drawn last
                            ' at (5,5).
                            e.Graphics.DrawLine(pn, XMove, XMove, XMove, ColVal1)
                            e.Graphics.DrawLine(pn, M, YMove, M, ColVal1)
                            e.Graphics.DrawLine(pn, XMove, ColVal1, M, ColVal1)
                            e.Graphics.DrawLine(pn, XMove, YMove, M, YMove)

                            ' The logo is read from PayRollLogo.png in SKCurDir on every page and
                            ' drawn 90 by 90 in the top-left corner. The header text starts at x
                            ' 110 to clear it.
                            PhotoPictureJewels.Load(conset.SKCurDir & "\PayRollLogo.png")
                            ' The picture box on the form loads the file, and its Image is scaled
                            ' into a 90 by 90 square at (7,7), two units inside the border corner.
                            ' It therefore ends at y 97.
                            e.Graphics.DrawImage(PhotoPictureJewels.Image, 7, 7, 90, 90)

                            ' Starting at -1 lifts the first heading row above LnC1. With LnC1 at
                            ' 16, the store name box begins at -18 + 16 + 7 = 5, level with the
                            ' border.
                            LnCnt = -1

                            PrintStr = "MODEL STORES"
                            ' The store-name box runs 450 units from x 110, so the centred name
                            ' sits around x 335 whatever its length. Its 40-unit height leaves
                            ' room for the 16-point Times font.
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 100, (LnCnt * 18) + LnC1 + 7, 450, 40)
                            e.Graphics.DrawString(PrintStr, aFont8, Brushes.Black, RD, Z)
                            LnCnt = LnCnt + 1

                            ' The store address and phone number are fixed text on this layout and
                            ' do not come from conset.
                            PrintStr = "12, MAIN ROAD, SAMPLE CITY - 600 000."
                            ' With LnCnt now 0, the address row sits at 0 * 18 + 16 + 12 = 28 and
                            ' the phone row below it at 46. The extra 12 keeps both clear of the
                            ' taller store-name text.
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 100, (LnCnt * 18) + LnC1 + 12, 450, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, Z)
                            LnCnt = LnCnt + 1
                            PrintStr = "PH : 0000-0000000"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 100, (LnCnt * 18) + LnC1 + 12, 450, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, Z)
                            LnCnt = LnCnt + 1

                            ' Text rows sit at LnCnt * 18 + LnC1 and rules at 17 + LnCnt * 18 +
                            ' TopMargin. With LnC1 16 and TopMargin 10, a rule falls 11 units into
                            ' the current row. That is why LnCnt is advanced again after each
                            ' rule, so a rule costs a full row. This rule begins at x 110 so it
                            ' does not cross the logo.
                            e.Graphics.DrawLine(pn, LeftMargin + 5 + 105, 20 + (LnCnt * 18 + TopMargin), 545, 20 + (LnCnt * 18 + TopMargin))
                            ' This first rule was drawn at 20 + 2 * 18 + 10 = 66. It uses an
                            ' offset of 20 where later rules use 17, and advancing LnCnt to 3
                            ' gives it a row of its own.
                            LnCnt = LnCnt + 1

                            ' The title month comes from the row's FrDate, while the compact and
                            ' cover slips take their month from DtpToDate.
                            PrintStr = "Salary Slip for " & Format(.Item(RowNo, "FrDate"), "MMM - yyyy")
                            ' The title is row 3, at 3 * 18 + 16 = 70, in the 14-point bold
                            ' aFont7. The FrDate cell is formatted as a short month name, a dash
                            ' and a four-digit year.
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 100, (LnCnt * 18) + LnC1, 450, 40)
                            e.Graphics.DrawString(PrintStr, aFont7, Brushes.Black, RD, Z)
                            LnCnt = LnCnt + 1
                            ' This rule lands at 17 + 4 * 18 + 10 = 99, just below the logo, which
                            ' ends at y 97. That is why it can start at x 5 and cross the logo
                            ' column, unlike the rule above it.
                            e.Graphics.DrawLine(pn, LeftMargin + 5, 17 + (LnCnt * 18 + TopMargin), 545, 17 + (LnCnt * 18 + TopMargin))
                            LnCnt = LnCnt + 1

                            ' LnH marks where the employee block starts. The column dividers drawn
                            ' after the block run from LnH down to its last rule.
                            LnH = (LnCnt * 18) + TopMargin

                            ' The employee block begins at LnCnt 5. LnH above is therefore 5 * 18
                            ' + 10 = 100, and this first text row sits at 5 * 18 + 16 = 106.
                            PrintStr = "Employee ID"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 100, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' Each cell is fetched by the column name given here. These names must
                            ' refer to columns produced by the salary-slip query that filled
                            ' MsfReport, such as EmpId, BankAcNo and IFSCCode.
                            PrintStr = Trim(.Item(RowNo, "EmpID") & "")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 100, (LnCnt * 18) + LnC1, 180, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)

                            ' The right half of the block uses caption boxes at x 285 and value
                            ' boxes at x 370. These match the two dividers drawn after the block
                            ' at exactly those x positions.
                            PrintStr = "Period"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 270, (LnCnt * 18) + LnC1, 90, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' Dates is the period text the query built from FrDate and ToDate in
                            ' SQL Server style 103, joined by " - ". It prints as stored, apart
                            ' from trimming.
                            PrintStr = Trim(.Item(RowNo, "Dates") & "")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 350 + 10, (LnCnt * 18) + LnC1, 185, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            LnCnt = LnCnt + 1

                            PrintStr = "Employee Name"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 100, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            PrintStr = Trim(.Item(RowNo, "StaffName") & "")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 100, (LnCnt * 18) + LnC1, 180, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)

                            PrintStr = "Bank Name"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 270, (LnCnt * 18) + LnC1, 90, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' BankName, like the account number and IFSC code below it, is looked
                            ' up by the query from the Customer row linked to the employee's
                            ' operator record.
                            PrintStr = Trim(.Item(RowNo, "BankName") & "")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 350 + 10, (LnCnt * 18) + LnC1, 185, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            LnCnt = LnCnt + 1

                            PrintStr = "Designation"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 100, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            PrintStr = Trim(.Item(RowNo, "Designation") & "")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 100, (LnCnt * 18) + LnC1, 180, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)

                            PrintStr = "Account No"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 270, (LnCnt * 18) + LnC1, 90, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            PrintStr = Trim(.Item(RowNo, "BankAcNo") & "")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 350 + 10, (LnCnt * 18) + LnC1, 185, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            LnCnt = LnCnt + 1

                            PrintStr = "Department"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 100, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            PrintStr = Trim(.Item(RowNo, "Department") & "")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 100, (LnCnt * 18) + LnC1, 180, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)

                            PrintStr = "IFSC Code"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 270, (LnCnt * 18) + LnC1, 90, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            PrintStr = Trim(.Item(RowNo, "IFSCCode") & "")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 350 + 10, (LnCnt * 18) + LnC1, 185, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            LnCnt = LnCnt + 1

                            PrintStr = "Date of Joining"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 100, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' Date of Joining formats the JDate cell directly as day, short month
                            ' name and four-digit year. It is the one value in this block that is
                            ' not trimmed or defaulted with "".
                            PrintStr = Format(.Item(RowNo, "JDate"), "dd/MMM/yyyy")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 100, (LnCnt * 18) + LnC1, 180, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)

                            PrintStr = "Branch Name"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 270, (LnCnt * 18) + LnC1, 90, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' This right-column row sits among the bank details. It prints
                            ' BankBranchName, the bank's branch, not the BranchName column that
                            ' holds the employee's branch.
                            PrintStr = Trim(.Item(RowNo, "BankBranchName") & "")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 350 + 10, (LnCnt * 18) + LnC1, 185, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            LnCnt = LnCnt + 1

                            PrintStr = "UAN No"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 100, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            PrintStr = Trim(.Item(RowNo, "UANNo") & "")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 100, (LnCnt * 18) + LnC1, 180, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)

                            PrintStr = "No.of Days"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 270, (LnCnt * 18) + LnC1, 90, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' The OpeLeave value box is only 70 units wide, so the "LOP   :"
                            ' caption at x 435 fits on the same row, with its amount right-aligned
                            ' at the border.
                            PrintStr = Trim(.Item(RowNo, "OpeLeave") & "")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 350 + 10, (LnCnt * 18) + LnC1, 70, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            PrintStr = "LOP   :"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 425, (LnCnt * 18) + LnC1, 70, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)

                            ' The LOP and Extra cells share one figure, -LEAVEAMT - ExSalAmt,
                            ' tested after rounding to two decimals. A negative figure is shown as
                            ' LOP without its sign, a positive one as Extra, and the other cell
                            ' shows 0. Example: LEAVEAMT -500 and ExSalAmt 200 give 300, so Extra
                            ' is ₹ 300 and LOP ₹ 0. LEAVEAMT 100 and ExSalAmt 50 give -150, so LOP
                            ' is ₹ 150. Figures smaller than 0.005 either way count as zero.
                            If Val(Format((Val(Val(.Item(RowNo, "LEAVEAMT") & "") * -1) - Val(Trim(.Item(RowNo, "ExSalAmt") & ""))), "0.00")) < 0 Then
                                ' The figure is negated back to a positive number and printed with
                                ' no decimals, so a figure of -150.40 prints as ₹ 150.
                                PrintStr = "₹ " & Format(Val(Val(Val(.Item(RowNo, "LEAVEAMT") & "") * -1) - Val(Trim(.Item(RowNo, "ExSalAmt") & ""))) * -1, "0")
                            Else
                                PrintStr = "₹ " & "0"
                            End If
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 460, (LnCnt * 18) + LnC1, 75, 20)
                            ' The 75-unit box from x 470 ends at 545, the right border, so ZR
                            ' right-aligns the amount against the border.
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            LnCnt = LnCnt + 1

                            PrintStr = "ESI No"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 100, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            PrintStr = Trim(.Item(RowNo, "ESINo") & "")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 100, (LnCnt * 18) + LnC1, 180, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)

                            PrintStr = "Salary"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 270, (LnCnt * 18) + LnC1, 90, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' Salary is printed as a whole number with no currency sign. Unlike
                            ' the LOP and Extra cells, it is left-aligned in its box.
                            PrintStr = Format(Val(Trim(.Item(RowNo, "Salary") & "")), "0")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 350 + 10, (LnCnt * 18) + LnC1, 70, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            PrintStr = "Extra :"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 425, (LnCnt * 18) + LnC1, 70, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)

                            ' This is the same expression as the LOP test above. Both tests must
                            ' use it so that at most one of the two cells is non-zero.
                            If Val(Format((Val(Val(.Item(RowNo, "LEAVEAMT") & "") * -1) - Val(Trim(.Item(RowNo, "ExSalAmt") & ""))), "0.00")) > 0 Then
                                PrintStr = "₹ " & Format(Val(Val(.Item(RowNo, "LEAVEAMT") & "") * -1) - Val(Trim(.Item(RowNo, "ExSalAmt") & "")), "0")
                            Else
                                PrintStr = "₹ " & "0"
                            End If
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 460, (LnCnt * 18) + LnC1, 75, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            LnCnt = LnCnt + 1

                            ' This rule closes the employee block at 17 + 12 * 18 + 10 = 243,
                            ' after the seven rows from Employee ID to ESI No. The dividers that
                            ' follow end at the same y.
                            e.Graphics.DrawLine(pn, LeftMargin + 5, 17 + (LnCnt * 18 + TopMargin), 545, 17 + (LnCnt * 18 + TopMargin))
                            ' This divider starts at TopMargin - 5, which is the top border, so it
                            ' also separates the logo column from the heading text. The dividers
                            ' at x 285 and 370 start at LnH and split only the employee block.
                            e.Graphics.DrawLine(pn, LeftMargin + 10 + 100, TopMargin - 5, LeftMargin + 10 + 100, 17 + (LnCnt * 18 + TopMargin))
                            e.Graphics.DrawLine(pn, LeftMargin + 10 + 125 + 150, LnH, LeftMargin + 10 + 125 + 150, 17 + (LnCnt * 18 + TopMargin))
                            e.Graphics.DrawLine(pn, LeftMargin + 10 + 10 + 100 + 150 + 100, LnH, LeftMargin + 10 + 10 + 100 + 150 + 100, 17 + (LnCnt * 18 + TopMargin))

                            ' LnH points one row below the current row, at the top of the
                            ' Earnings/Deductions heading, so the centre divider spans only the
                            ' headings.
                            LnH = ((LnCnt + 1) * 18) + TopMargin

                            ' The totals are set to zero explicitly. In Visual Basic, a local
                            ' declared inside a loop body without an initializer keeps its value
                            ' from one pass to the next.
                            Dim EarningsTotal As Double
                            Dim DeductionsTotal As Double
                            EarningsTotal = 0
                            DeductionsTotal = 0
                            ' Advancing LnCnt to 13 puts the Earnings and Deductions captions at
                            ' 13 * 18 + 16 = 250, just under the employee block's rule at 243.
                            LnCnt = LnCnt + 1
                            PrintStr = "Earnings"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 275, 20)
                            e.Graphics.DrawString(PrintStr, aFont7, Brushes.Black, RD, Z)
                            PrintStr = "Deductions"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 275, (LnCnt * 18) + LnC1, 275, 20)
                            e.Graphics.DrawString(PrintStr, aFont7, Brushes.Black, RD, Z)
                            LnCnt = LnCnt + 1
                            ' The rule under the captions falls at 17 + 14 * 18 + 10 = 279. The
                            ' centre divider at x 285 therefore runs from LnH 244 down to 279,
                            ' between the two captions only.
                            e.Graphics.DrawLine(pn, LeftMargin + 5, 17 + (LnCnt * 18 + TopMargin), 545, 17 + (LnCnt * 18 + TopMargin))
                            e.Graphics.DrawLine(pn, LeftMargin + 10 + 275, LnH, LeftMargin + 10 + 275, 17 + (LnCnt * 18 + TopMargin))
                            LnCnt = LnCnt + 1
                            LnH = (LnCnt * 18) + TopMargin

                            ' The column headings are row 15, at y 286. LnH is now 280, where the
                            ' dividers of the earnings and deductions grid start.
                            PrintStr = "Components"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, Z)
                            PrintStr = "Amount (Rs.)"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 125, (LnCnt * 18) + LnC1, 145, 20)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, Z)
                            PrintStr = "Common Deductions"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 275, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, Z)
                            PrintStr = "Amount (Rs)"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 400, (LnCnt * 18) + LnC1, 135, 20)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, Z)

                            LnCnt = LnCnt + 1
                            e.Graphics.DrawLine(pn, LeftMargin + 5, 17 + (LnCnt * 18 + TopMargin), 545, 17 + (LnCnt * 18 + TopMargin))

                            ' Component rows start at LnCnt 17, with text at y 322. Basic through
                            ' Incentive fill rows 17 to 22 on the left, Provident Fund through
                            ' Other Deduction fill rows 17 to 21 on the right, and both totals
                            ' share row 23.
                            LnCnt = LnCnt + 1

                            PrintStr = "Basic"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' Each term goes through Format "0.00" and back through Val before it
                            ' is added. This keeps each total equal to the sum of the two-decimal
                            ' figures actually printed.
                            EarningsTotal = EarningsTotal + Val(Format(Val(.Item(RowNo, "BasicO") & ""), "0.00"))
                            PrintStr = "₹ " & Format(Val(.Item(RowNo, "BasicO") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 125, (LnCnt * 18) + LnC1, 145, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)

                            PrintStr = "Provident Fund"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 275, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' PF is the query's employee_pf value from StaffEsiPF for the same
                            ' employee and ToDate. A null cell becomes "" and adds 0.
                            DeductionsTotal = DeductionsTotal + Val(Format(Val(.Item(RowNo, "PF") & ""), "0.00"))
                            PrintStr = "₹ " & Format(Val(.Item(RowNo, "PF") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 400, (LnCnt * 18) + LnC1, 135, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)

                            LnCnt = LnCnt + 1

                            PrintStr = "DA"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' DAO is one of the columns hidden on screen. Hiding a grid column
                            ' does not stop its cell from being read by name here.
                            EarningsTotal = EarningsTotal + Val(Format(Val(.Item(RowNo, "DAO") & ""), "0.00"))
                            PrintStr = "₹ " & Format(Val(.Item(RowNo, "DAO") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 125, (LnCnt * 18) + LnC1, 145, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            PrintStr = "ESI"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 275, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' ESI is the query's employere_esi value from StaffEsiPF. It is
                            ' printed and added with two decimals, like every other deduction.
                            DeductionsTotal = DeductionsTotal + Val(Format(Val(.Item(RowNo, "ESI") & ""), "0.00"))
                            PrintStr = "₹ " & Format(Val(.Item(RowNo, "ESI") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 400, (LnCnt * 18) + LnC1, 135, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            LnCnt = LnCnt + 1

                            PrintStr = "HRA"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' HRA also comes from StaffEsiPF through the query, not from
                            ' staffsalary.
                            EarningsTotal = EarningsTotal + Val(Format(Val(.Item(RowNo, "HRA") & ""), "0.00"))
                            PrintStr = "₹ " & Format(Val(.Item(RowNo, "HRA") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 125, (LnCnt * 18) + LnC1, 145, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            PrintStr = "Professional Tax"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 275, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            DeductionsTotal = DeductionsTotal + Val(Format(Val(.Item(RowNo, "ProTax") & ""), "0.00"))
                            PrintStr = "₹ " & Format(Val(.Item(RowNo, "ProTax") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 400, (LnCnt * 18) + LnC1, 135, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            LnCnt = LnCnt + 1

                            PrintStr = "Other Allowance"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' Other Allowance takes only the positive part of the LOP/Extra
                            ' figure. A loss of pay is not subtracted here and appears only in the
                            ' LOP cell.
                            If Val(Format(Val(Val(.Item(RowNo, "LEAVEAMT") & "") * -1) - Val(Trim(.Item(RowNo, "ExSalAmt") & "")), "0.00")) > 0 Then
                                ' Gross Earnings (A) = Basic + DA + HRA + this positive part +
                                ' ExSalAmt + Incentive. Example: 8000 + 2000 + 1500 + 300 + 200 +
                                ' 0 = 12000.
                                EarningsTotal = EarningsTotal + Val(Format(Val(Val(.Item(RowNo, "LEAVEAMT") & "") * -1) - Val(Trim(.Item(RowNo, "ExSalAmt") & "")), "0.00"))
                                ' The same figure prints here with two decimals, while the Extra
                                ' cell above rounds it to a whole number. A figure of 300.40 shows
                                ' as ₹ 300.40 here and ₹ 300 in the Extra cell.
                                PrintStr = "₹ " & Format(Val(Val(.Item(RowNo, "LEAVEAMT") & "") * -1) - Val(Trim(.Item(RowNo, "ExSalAmt") & "")), "0.00")
                            Else
                                PrintStr = "₹ 0.00"
                            End If
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 125, (LnCnt * 18) + LnC1, 145, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            PrintStr = "Salary Advance"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 275, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' Total Deductions (B) = PF + ESI + ProTax + AdjAdvance - BataAmt.
                            DeductionsTotal = DeductionsTotal + Val(Format(Val(.Item(RowNo, "AdjAdvance") & ""), "0.00"))
                            PrintStr = "₹ " & Format(Val(.Item(RowNo, "AdjAdvance") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 400, (LnCnt * 18) + LnC1, 135, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            LnCnt = LnCnt + 1

                            PrintStr = "NH & FH Wages"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' ExSalAmt appears as its own line and is also subtracted inside the
                            ' Other Allowance figure. With LEAVEAMT -500 and ExSalAmt 200, the two
                            ' lines print 300 and 200, which add back to 500.
                            EarningsTotal = EarningsTotal + Val(Format(Val(.Item(RowNo, "ExSalAmt") & ""), "0.00"))
                            PrintStr = "₹ " & Format(Val(.Item(RowNo, "ExSalAmt") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 125, (LnCnt * 18) + LnC1, 145, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            PrintStr = "Other Deduction"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 275, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' BataAmt is negated, so a stored -250 prints and adds as 250, while a
                            ' positive stored value lowers the total.
                            DeductionsTotal = DeductionsTotal + Val(Format((Val(.Item(RowNo, "BataAmt") & "") * -1), "0.00"))
                            PrintStr = "₹ " & Format((Val(.Item(RowNo, "BataAmt") & "") * -1), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 400, (LnCnt * 18) + LnC1, 135, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            LnCnt = LnCnt + 1

                            PrintStr = "Incentive"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' Incentive is the report query's alias for the Nights value from
                            ' Staffperfomance. The compact and cover slips print the same cell as
                            ' INCENTIVE.
                            EarningsTotal = EarningsTotal + Val(Format(Val(.Item(RowNo, "Incentive") & ""), "0.00"))
                            PrintStr = "₹ " & Format(Val(.Item(RowNo, "Incentive") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 125, (LnCnt * 18) + LnC1, 145, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            LnCnt = LnCnt + 1

                            PrintStr = "Gross Earnings (A)"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, LnPoint)
                            ' Both totals print on row 23 with two decimals. Each is the sum of
                            ' the amounts printed above it in its own column, because every term
                            ' was rounded before it was added.
                            PrintStr = "₹ " & Format(Val(EarningsTotal), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 125, (LnCnt * 18) + LnC1, 145, 20)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, ZR)
                            PrintStr = "Total Deductions (B)"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 275, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, LnPoint)
                            PrintStr = "₹ " & Format(Val(DeductionsTotal), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 400, (LnCnt * 18) + LnC1, 135, 20)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, ZR)
                            LnCnt = LnCnt + 1

                            ' The rule after the totals row is at 17 + 24 * 18 + 10 = 459. Net Pay
                            ' then takes row 25, at y 466.
                            e.Graphics.DrawLine(pn, LeftMargin + 5, 17 + (LnCnt * 18 + TopMargin), 545, 17 + (LnCnt * 18 + TopMargin))

                            LnCnt = LnCnt + 1

                            PrintStr = "Net Pay"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, LnPoint)
                            ' Net Pay is read from AdjtBank, not computed from (A) and (B). It
                            ' equals (A) − (B) only when the grid's own figures agree.
                            PrintStr = "₹ " & Format(Val(.Item(RowNo, "AdjtBank") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 125, (LnCnt * 18) + LnC1, 145, 20)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, ZR)
                            LnCnt = LnCnt + 1

                            ' These dividers split the earnings/deductions grid. Those at x 135
                            ' and 420 separate names from amounts, and the one at x 285 separates
                            ' earnings from deductions. They start at LnH, just below the heading
                            ' row.
                            e.Graphics.DrawLine(pn, LeftMargin + 10 + 125, LnH, LeftMargin + 10 + 125, 17 + (LnCnt * 18 + TopMargin))
                            e.Graphics.DrawLine(pn, LeftMargin + 10 + 125 + 150, LnH, LeftMargin + 10 + 125 + 150, 17 + (LnCnt * 18 + TopMargin))
                            e.Graphics.DrawLine(pn, LeftMargin + 10 + 10 + 125 + 150 + 125, LnH, LeftMargin + 10 + 10 + 125 + 150 + 125, 17 + (LnCnt * 18 + TopMargin))
                            ' This rule, at 17 + 26 * 18 + 10 = 495, closes the earnings grid. The
                            ' three dividers drawn just before it end at the same y.
                            e.Graphics.DrawLine(pn, LeftMargin + 5, 17 + (LnCnt * 18 + TopMargin), 545, 17 + (LnCnt * 18 + TopMargin))
                            LnCnt = LnCnt + 1

                            ' NoToWord receives the same two-decimal string printed as Net Pay, so
                            ' the words always match the figure above.
                            PrintStr = conset.SKPer.NoToWord(Format(Val(.Item(RowNo, "AdjtBank") & ""), "0.00"))
                            ' The box spans the slip's full width and is 40 units high, so
                            ' DrawString can wrap a long wording onto a second line inside it.
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 545, 40)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, Z)
                            LnCnt = LnCnt + 1
                            e.Graphics.DrawLine(pn, LeftMargin + 5, 17 + (LnCnt * 18 + TopMargin), 545, 17 + (LnCnt * 18 + TopMargin))
                            LnCnt = LnCnt + 1

                            ' The three footer captions are fixed text. Each takes one row, and
                            ' the full-width rule under it takes the next.
                            PrintStr = "Note: This is a Computer Generated Slip and does not require signature"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 545, 40)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, Z)
                            LnCnt = LnCnt + 1
                            e.Graphics.DrawLine(pn, LeftMargin + 5, 17 + (LnCnt * 18 + TopMargin), 545, 17 + (LnCnt * 18 + TopMargin))
                            LnCnt = LnCnt + 1

                            PrintStr = "For Reference Only It Does Not Include a Payslip"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 545, 40)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, Z)
                            LnCnt = LnCnt + 1
                            e.Graphics.DrawLine(pn, LeftMargin + 5, 17 + (LnCnt * 18 + TopMargin), 545, 17 + (LnCnt * 18 + TopMargin))
                            LnCnt = LnCnt + 1

                            PrintStr = "OTHER DEDUCTION BREAKUP"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 545, 40)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, Z)
                            LnCnt = LnCnt + 1
                            e.Graphics.DrawLine(pn, LeftMargin + 5, 17 + (LnCnt * 18 + TopMargin), 545, 17 + (LnCnt * 18 + TopMargin))
                            LnCnt = LnCnt + 1

                            ' The breakup grid begins at LnCnt 35, so LnH is 35 * 18 + 10 = 640.
                            LnH = (LnCnt * 18) + TopMargin

                            ' DeductionsTotal is reset here and reused for the breakup total: AdjAdvance -
                            ' BataAmt + Fine. LATE DEDUCTION is printed as a fixed 0.00 and is not
                            ' part of the sum.
                            DeductionsTotal = 0
                            PrintStr = "ADVANCE"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' ADVANCE is the same AdjAdvance amount that the deductions column
                            ' showed as Salary Advance. It starts the breakup total again from
                            ' zero.
                            DeductionsTotal = DeductionsTotal + Val(Format(Val(.Item(RowNo, "AdjAdvance") & ""), "0.00"))

                            PrintStr = "₹ " & Format(Val(.Item(RowNo, "AdjAdvance") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 125, (LnCnt * 18) + LnC1, 145, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            ' This heading spans both right-hand columns, from x 290 to 565, and
                            ' gets its own short underline. The divider at x 420 starts 25 units
                            ' lower so it does not cut through the heading.
                            PrintStr = "ADVANCE BREAKUP"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 275, (LnCnt * 18) + LnC1, 275, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, Z)
                            e.Graphics.DrawLine(pn, LeftMargin + 10 + 275, 17 + (LnCnt * 18 + TopMargin + 7), 545, 17 + (LnCnt * 18 + TopMargin + 7))

                            LnCnt = LnCnt + 1

                            PrintStr = "BETTA"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' BETTA negates BataAmt exactly as Other Deduction does above, so both
                            ' lines show the same figure with the same sign.
                            DeductionsTotal = DeductionsTotal + Val(Format((Val(.Item(RowNo, "BataAmt") & "") * -1), "0.00"))

                            PrintStr = "₹ " & Format((Val(.Item(RowNo, "BataAmt") & "") * -1), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 125, (LnCnt * 18) + LnC1, 145, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            PrintStr = "OPENING"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 275, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)

                            ' OPENING, PAYMENT, RECEIPTS and BALANCE are read straight from
                            ' OpeAdvance, CurAdvance, AdjAdvance and BalAdvance. Nothing here
                            ' checks that opening + payment - receipts equals balance.
                            PrintStr = "₹ " & Format(Val(.Item(RowNo, "OpeAdvance") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 400, (LnCnt * 18) + LnC1, 135, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            LnCnt = LnCnt + 1

                            PrintStr = "LATE DEDUCTION"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            PrintStr = "₹ 0.00"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 125, (LnCnt * 18) + LnC1, 145, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)

                            PrintStr = "PAYMENT"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 275, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' PAYMENT prints CurAdvance, the advance given in this period, as
                            ' stored in the grid.
                            PrintStr = "₹ " & Format(Val(.Item(RowNo, "CurAdvance") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 400, (LnCnt * 18) + LnC1, 135, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            LnCnt = LnCnt + 1

                            PrintStr = "FINES"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' FINES reads the Fine column, which the query takes from
                            ' Staffperfomance LeaveAmt, with 0 when there is none.
                            DeductionsTotal = DeductionsTotal + Val(Format(Val(.Item(RowNo, "Fine") & ""), "0.00"))

                            PrintStr = "₹  " & Format(Val(.Item(RowNo, "Fine") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 125, (LnCnt * 18) + LnC1, 145, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            PrintStr = "RECEIPTS"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 275, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, LnPoint)
                            ' RECEIPTS repeats AdjAdvance, the same amount deducted as Salary
                            ' Advance and listed as ADVANCE.
                            PrintStr = "₹ " & Format(Val(.Item(RowNo, "AdjAdvance") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 400, (LnCnt * 18) + LnC1, 135, 20)
                            e.Graphics.DrawString(PrintStr, aFont3, Brushes.Black, RD, ZR)
                            LnCnt = LnCnt + 1
                            e.Graphics.DrawLine(pn, LeftMargin + 5, 17 + (LnCnt * 18 + TopMargin), 545, 17 + (LnCnt * 18 + TopMargin))
                            LnCnt = LnCnt + 1

                            PrintStr = "TOTAL DEDUCTION"
                            RD = New System.Drawing.RectangleF(LeftMargin + 10, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, LnPoint)
                            ' With AdjAdvance 2000, BataAmt -250 and Fine 100, this prints 2000 +
                            ' 250 + 100 = ₹ 2350.00.
                            PrintStr = "₹ " & Format(Val(DeductionsTotal), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 125, (LnCnt * 18) + LnC1, 145, 20)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, ZR)
                            PrintStr = "BALANCE"
                            RD = New System.Drawing.RectangleF(LeftMargin + 15 + 275, (LnCnt * 18) + LnC1, 125, 20)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, LnPoint)
                            PrintStr = "₹ " & Format(Val(.Item(RowNo, "BalAdvance") & ""), "0.00")
                            RD = New System.Drawing.RectangleF(LeftMargin + 10 + 400, (LnCnt * 18) + LnC1, 135, 20)
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, RD, ZR)
                            LnCnt = LnCnt + 1

                            ' The last rule falls at 17 + 41 * 18 + 10 = 765, inside the border's
                            ' bottom edge at 800. About two rows of 18 remain if rows are added to
                            ' this slip.
                            e.Graphics.DrawLine(pn, LeftMargin + 5, 17 + (LnCnt * 18 + TopMargin), 545, 17 + (LnCnt * 18 + TopMargin))

                            e.Graphics.DrawLine(pn, LeftMargin + 10 + 125, LnH, LeftMargin + 10 + 125, 17 + (LnCnt * 18 + TopMargin))
                            e.Graphics.DrawLine(pn, LeftMargin + 10 + 125 + 150, LnH, LeftMargin + 10 + 125 + 150, 17 + (LnCnt * 18 + TopMargin))
                            ' Starting at LnH + 25 = 665 puts the top of this divider one unit
                            ' below the ADVANCE BREAKUP underline, which sits at 640 + 24 = 664.
                            e.Graphics.DrawLine(pn, LeftMargin + 10 + 10 + 125 + 150 + 125, LnH + 25, LeftMargin + 10 + 10 + 125 + 150 + 125, 17 + (LnCnt * 18 + TopMargin))

                            ' Forcing CountR to 4 makes the detailed slip one per page. The test
                            ' below is always true, so the page ends after each slip.
                            CountR = 4

                            If CountR >= 4 Then
                                ' pageno is not declared in this method, so its count carries
                                ' across PrintPage calls. Each finished page adds one to it.
                                pageno = pageno + 1
                                LnCnt = 0
                                LnC1 = 16
                                ' currow becomes the row just printed, and the next PrintPage call
                                ' resumes after it.
                                currow = RowNo
                                ' When TotalRecord is zero, HasMorePages is left unset, which ends
                                ' the job; Line3 clears it again.
                                If TotalRecord > 0 Then e.HasMorePages = True
                                ' GoTo leaves the row loop at once. Rows after RowNo are not
                                ' examined until the next PrintPage call starts again from currow
                                ' + 1.
                                GoTo Line3
                            End If
                        Else
                            If CountR = 4 Then
                                CountR = 0
                            End If

                            CountR = CountR + 1
                            LnC1 = 16
                            ' Slots 1 and 3 sit at x 10 and slots 2 and 4 at x 575. Slots 3 and 4
                            ' start at LnCnt 15, which at the 20-unit pitch is y 15 * 20 + 16 =
                            ' 316.
                            If CountR = 1 Or CountR = 3 Then
                                LeftMargin = 10
                            Else
                                LeftMargin = 575
                            End If
                            LnCnt = 0
                            If CountR = 3 Or CountR = 4 Then
                                LnCnt = 15
                            End If

                            ' This is the same no-heading list as above. For these codes the slip
                            ' begins directly with MONTH.
                            If UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Or UCase(Trim(conset.compcode)) = "SRR50" Or UCase(Trim(conset.compcode)) = "SRRA2" Or UCase(Trim(conset.compcode)) = "SRR76" Or UCase(Trim(conset.compcode)) = "SRR55" Or UCase(Trim(conset.compcode)) = "SRR74" Or UCase(Trim(conset.compcode)) = "SRR54" Or UCase(Trim(conset.compcode)) = "KPAYR" Then
                            Else
                                ' COMP and ADDR carry LSet padding, so drawing them from x 200 and
                                ' x 150 keeps their left edges fixed whatever the real name's
                                ' length.
                                PrintStr = COMP
                                ' The compact slip takes its fonts from the TxtAmount1 and
                                ' TxtAmount controls on the form. Changing those controls' fonts
                                ' changes the printed slip, and larger fonts can make rows overlap
                                ' at the 20-unit pitch.
                                e.Graphics.DrawString(PrintStr, TxtAmount1.Font, Brushes.Black, LeftMargin + 200, (LnCnt * 20) + LnC1)
                                LnCnt = LnCnt + 1
                                PrintStr = ADDR
                                e.Graphics.DrawString(PrintStr, TxtAmount1.Font, Brushes.Black, LeftMargin + 150, (LnCnt * 20) + LnC1)
                                LnCnt = LnCnt + 1
                            End If

                            ' Each compact row places its caption at x 0, an optional coloured
                            ' detail at x 75 or 110, and the value after a colon at x 250. All of
                            ' these are shifted by the slot's LeftMargin.
                            PrintStr = "MONTH"
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                            PrintStr = Format(DtpToDate.Value, "MMM/yyyy")
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Red, LeftMargin + 75, (LnCnt * 20) + LnC1)
                            PrintStr = "EMP ID No"
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 175, (LnCnt * 20) + LnC1)
                            ' The compact and cover slips label AttnCode as EMP ID, while the
                            ' detailed slip prints the EmpId column under Employee ID.
                            PrintStr = ": " & .Item(RowNo, "AttnCode") & ""
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Blue, LeftMargin + 250, (LnCnt * 20) + LnC1)

                            LnCnt = LnCnt + 1
                            PrintStr = "STAFF NAME"
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                            PrintStr = ": " & .Item(RowNo, "StaffName") & ""
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Blue, LeftMargin + 250, (LnCnt * 20) + LnC1)

                            LnCnt = LnCnt + 1
                            PrintStr = "DESIGNATION"
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                            PrintStr = ": " & .Item(RowNo, "DESIGNATION") & ""
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 250, (LnCnt * 20) + LnC1)

                            LnCnt = LnCnt + 1
                            PrintStr = "DEPARTMENT"
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                            PrintStr = ": " & .Item(RowNo, "DEPARTMENT") & ""
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 250, (LnCnt * 20) + LnC1)

                            LnCnt = LnCnt + 1
                            PrintStr = "PRESENT DAYS"
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                            ' PRESENT DAYS prints the OpeLeave cell with no number format. It is
                            ' the same figure the detailed slip shows as No.of Days.
                            PrintStr = ": " & .Item(RowNo, "OpeLeave") & ""
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 250, (LnCnt * 20) + LnC1)

                            LnCnt = LnCnt + 1
                            PrintStr = Format(DtpToDate.Value, "MMM/yyyy")
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Red, LeftMargin + 0, (LnCnt * 20) + LnC1)
                            PrintStr = "MONTHLY SALARY"
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 75, (LnCnt * 20) + LnC1)
                            ' IIf evaluates both branches, so Format runs even for a zero salary.
                            ' A zero or blank salary still prints only the colon.
                            PrintStr = ": " & IIf(Val(.Item(RowNo, "SALARY") & "") = 0, "", Format(Val(.Item(RowNo, "SALARY") & ""), "0"))
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 250, (LnCnt * 20) + LnC1)

                            LnCnt = LnCnt + 1
                            PrintStr = "LEAVE SALARY"
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                            ' LEAVE is the query's leave figure, AdjtP plus AdjtM. It is printed
                            ' in red with one decimal at x 110, so AdjtP 2 and AdjtM -0.5 show
                            ' 1.5.
                            PrintStr = IIf(Val(.Item(RowNo, "LEAVE") & "") = 0, "", Format(Val(.Item(RowNo, "LEAVE") & ""), "0.0"))
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Red, LeftMargin + 110, (LnCnt * 20) + LnC1)
                            ' LEAVEAMT is the staffsalary amount rounded to a whole number, and a
                            ' negative value keeps its sign. Zero prints only the colon.
                            PrintStr = ": " & IIf(Val(.Item(RowNo, "LEAVEAMT") & "") = 0, "", Format(Val(.Item(RowNo, "LEAVEAMT") & ""), "0"))
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 250, (LnCnt * 20) + LnC1)
                            LnCnt = LnCnt + 1

                            ' The remark line appears only when LeaveAmt is non-zero and
                            ' HolidayRem is not blank, and it pushes every later row down one
                            ' line. It reads "(remark) * SalPerDay", for example "(2 days) * 400".
                            ' The " * " part is omitted when SalPerDay is zero.
                            If Not Val(.Item(RowNo, "LeaveAmt") & "") = 0 And Not Trim(.Item(RowNo, "HoliDayRem") & "") = "" Then
                                PrintStr = "(" & Trim(.Item(RowNo, "HolidayRem") & "") & ")" & IIf(Val(.Item(RowNo, "SalPerDay") & "") = 0, "", " * " & Val(.Item(RowNo, "SalPerDay") & ""))
                                e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                                LnCnt = LnCnt + 1
                            End If

                            PrintStr = "ADVANCE"
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                            ' ADVANCE shows ADJJEWEL + ADJADVANCE with a leading "-", so 1000 and
                            ' 500 print ": -1500". A zero sum prints only ": ".
                            PrintStr = ": " & IIf(Val(.Item(RowNo, "ADJJEWEL") & "") + Val(.Item(RowNo, "ADJADVANCE") & "") = 0, "", "-" & Format(Val(.Item(RowNo, "ADJJEWEL") & "") + Val(.Item(RowNo, "ADJADVANCE") & ""), "0"))
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 250, (LnCnt * 20) + LnC1)

                            LnCnt = LnCnt + 1
                            PrintStr = "FINE"
                            ' A non-zero ProTax is folded into the FINE label, for example
                            ' "PRO.TAX : 200     FINE". Only the fine amount goes in the amount
                            ' column.
                            If Not Val(.Item(RowNo, "ProTax") & "") = 0 Then
                                PrintStr = "PRO.TAX : " & Val(.Item(RowNo, "ProTax") & "") & "     FINE"
                            End If
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                            ' FINE shows the Fine column, which is Staffperfomance LeaveAmt, with
                            ' a leading minus and no decimals.
                            PrintStr = ": " & IIf(Val(.Item(RowNo, "Fine") & "") = 0, "", "-" & Format(Val(.Item(RowNo, "Fine") & ""), "0"))
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 250, (LnCnt * 20) + LnC1)

                            LnCnt = LnCnt + 1
                            PrintStr = "BATA"
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                            ' Only the first company-code group prints the NIGHTS count in the
                            ' middle column, as for example "2.0 @ 50". Other codes leave that
                            ' column blank.
                            If UCase(Trim(conset.compcode)) = "SOLRERA" Or UCase(Trim(conset.compcode)) = "ANNA0" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "HOANN" Then
                                ' The " @ 50" text is fixed and is not used to compute BATAAMT. It
                                ' only labels the NIGHTS count.
                                PrintStr = IIf(Val(.Item(RowNo, "NIGHTS") & "") = 0, "", Format(Val(.Item(RowNo, "NIGHTS") & ""), "0.0") & " @ 50")
                            Else
                                PrintStr = ""
                            End If
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Red, LeftMargin + 110, (LnCnt * 20) + LnC1)
                            ' BATA prints BATAAMT as stored. It does not apply the negation used
                            ' for Other Deduction on the detailed slip.
                            PrintStr = ": " & IIf(Val(.Item(RowNo, "BATAAMT") & "") = 0, "", Format(Val(.Item(RowNo, "BATAAMT") & ""), "0"))
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 250, (LnCnt * 20) + LnC1)

                            LnCnt = LnCnt + 1
                            PrintStr = "INCENTIVE"
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                            PrintStr = ": " & IIf(Val(.Item(RowNo, "INCENTIVE") & "") = 0, "", Format(Val(.Item(RowNo, "INCENTIVE") & ""), "0"))
                            e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 250, (LnCnt * 20) + LnC1)

                            LnCnt = LnCnt + 1
                            ' The PF/ESI row is printed only when one of them is non-zero. Both
                            ' are shown negated, and the amount column holds their negated sum: PF
                            ' 720 and ESI 90 print -720, -90 and -810.
                            If Not Val(.Item(RowNo, "PF") & "") = 0 Or Not Val(.Item(RowNo, "ESI") & "") = 0 Then
                                PrintStr = "PF"
                                e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                                ' PF and ESI here are concatenated as raw numbers without Format,
                                ' so a PF of 720.5 prints as ": -720.5".
                                PrintStr = ": " & Val(.Item(RowNo, "PF") & "") * -1
                                e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 30, (LnCnt * 20) + LnC1)
                                PrintStr = "ESI"
                                e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 130, (LnCnt * 20) + LnC1)
                                PrintStr = ": " & Val(.Item(RowNo, "ESI") & "") * -1
                                e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 160, (LnCnt * 20) + LnC1)

                                e.Graphics.DrawString(": " & Val(Val(.Item(RowNo, "PF") & "") * -1) + Val(Val(.Item(RowNo, "ESI") & "") * -1), TxtAmount.Font, Brushes.Black, LeftMargin + 250, (LnCnt * 20) + LnC1)
                                LnCnt = LnCnt + 1
                            End If

                            ' When a bank amount is present, the slip splits the pay: TOTAL =
                            ' Balance + AdjtBank, BANK.PAY = AdjtBank, NET.PAY = Balance. Example:
                            ' Balance 3000 and AdjtBank 9000 print 12000, 9000 and 3000. Otherwise
                            ' only NET.PAY is printed.
                            If Not Val(.Item(RowNo, "AdjtBank") & "") = 0 Then
                                PrintStr = "TOTAL"
                                e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                                PrintStr = ": " & IIf(Val(.Item(RowNo, "Balance") & "") + Val(.Item(RowNo, "AdjtBank") & "") = 0, "", Format(Val(.Item(RowNo, "Balance") & "") + Val(.Item(RowNo, "AdjtBank") & ""), "0"))
                                e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 250, (LnCnt * 20) + LnC1)
                                LnCnt = LnCnt + 1
                                PrintStr = "BANK.PAY"
                                e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                                PrintStr = ": " & IIf(Val(.Item(RowNo, "AdjtBank") & "") = 0, "", Format(Val(.Item(RowNo, "AdjtBank") & ""), "0"))
                                e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 250, (LnCnt * 20) + LnC1)
                                LnCnt = LnCnt + 1
                                PrintStr = "NET.PAY"
                                e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                                PrintStr = ": " & IIf(Val(.Item(RowNo, "Balance") & "") = 0, "", Format(Val(.Item(RowNo, "Balance") & ""), "0"))
                                e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 250, (LnCnt * 20) + LnC1)
                                LnCnt = LnCnt + 1
                            Else
                                PrintStr = "NET.PAY"
                                e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 0, (LnCnt * 20) + LnC1)
                                PrintStr = ": " & IIf(Val(.Item(RowNo, "Balance") & "") = 0, "", Format(Val(.Item(RowNo, "Balance") & ""), "0"))
                                e.Graphics.DrawString(PrintStr, TxtAmount.Font, Brushes.Black, LeftMargin + 250, (LnCnt * 20) + LnC1)
                                LnCnt = LnCnt + 1
                            End If

                            ' After the fourth slot the page is full. If fewer than four selected
                            ' rows remain, the loop ends instead, and Line3 ends the job once
                            ' TotalRecord has reached zero.
                            If CountR >= 4 Then
                                pageno = pageno + 1
                                LnCnt = 0
                                LnC1 = 16
                                currow = RowNo
                                If TotalRecord > 0 Then e.HasMorePages = True
                                GoTo Line3
                            End If
                        End If
                    Else
                        ' Cover slips use their own Arial fonts with a 25-unit line pitch.
                        aFont1 = New Font("Arial", 8, FontStyle.Regular)
                        aFont2 = New Font("Arial", 8, FontStyle.Bold)
                        aFont3 = New Font("Arial", 10, FontStyle.Regular)
                        aFont4 = New Font("Arial", 12, FontStyle.Bold)
                        aFont5 = New Font("Arial", 10, FontStyle.Bold)
                        aFont6 = New Font("Arial", 12, FontStyle.Regular)
                        CountR = 0
                        ' CountR is always 1 here, so LeftMargin and TopMargin come from TxtLeft
                        ' and TxtTop. Val gives 0 for blank or non-numeric text.
                        CountR = CountR + 1
                        LnC1 = -24
                        If CountR = 1 Or CountR = 3 Then
                            LeftMargin = Val(TxtLeft.Text)
                            TopMargin = Val(TxtTop.Text)
                        Else
                            LeftMargin = 575
                        End If
                        LnCnt = 1

                        If CountR = 3 Or CountR = 4 Then
                            LnCnt = 15
                        End If
                        If UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Or UCase(Trim(conset.compcode)) = "SRR50" Or UCase(Trim(conset.compcode)) = "SRRA2" Or UCase(Trim(conset.compcode)) = "SRR76" Or UCase(Trim(conset.compcode)) = "SRR55" Or UCase(Trim(conset.compcode)) = "SRR74" Or UCase(Trim(conset.compcode)) = "SRR54" Or UCase(Trim(conset.compcode)) = "KPAYR" Then
                        Else
                            PrintStr = COMP
                            ' Cover rows are placed at LnCnt * 25 + LnC1 + TxtTop. With LnC1 at
                            ' -24 and LnCnt starting at 1, the first row sits 1 unit below TxtTop.
                            ' Example: TxtTop 40 puts rows at 41, 66 and 91. The y position reads
                            ' TxtTop directly, not TopMargin.
                            e.Graphics.DrawString(PrintStr, aFont4, Brushes.Black, LeftMargin + 200, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            LnCnt = LnCnt + 1
                            PrintStr = ADDR
                            e.Graphics.DrawString(PrintStr, aFont4, Brushes.Black, LeftMargin + 150, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            LnCnt = LnCnt + 1
                        End If

                        PrintStr = "MONTH"
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        PrintStr = Format(DtpToDate.Value, "MMM/yyyy")
                        ' ChkBlackPrint replaces the coloured brush with black; the same check
                        ' wraps each coloured value below.
                        If ChkBlackPrint.Checked = True Then
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 75, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        Else
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Red, LeftMargin + 75, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        End If
                        PrintStr = "EMP ID No"
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 175, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        PrintStr = ": " & .Item(RowNo, "AttnCode") & ""
                        If ChkBlackPrint.Checked = True Then
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        Else
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Blue, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        End If
                        LnCnt = LnCnt + 1
                        PrintStr = "STAFF NAME"
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        PrintStr = ": " & .Item(RowNo, "StaffName") & ""
                        If ChkBlackPrint.Checked = True Then
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        Else
                            ' Company code SRRA2 prints the name, department and net pay in red
                            ' instead of the default colours.
                            If UCase(Trim(conset.compcode)) = "SRRA2" Then
                                e.Graphics.DrawString(PrintStr, aFont5, Brushes.Red, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            Else
                                e.Graphics.DrawString(PrintStr, aFont5, Brushes.Blue, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            End If
                        End If
                        LnCnt = LnCnt + 1
                        PrintStr = "DESIGNATION"
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        PrintStr = ": " & .Item(RowNo, "DESIGNATION") & ""
                        If ChkBlackPrint.Checked = True Then
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        Else
                            ' When colour printing is on, the designation value is drawn in
                            ' IndianRed for every company code. The department value below is
                            ' drawn in Chartreuse unless the code is SRRA2.
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.IndianRed, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        End If
                        LnCnt = LnCnt + 1
                        PrintStr = "DEPARTMENT"
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        PrintStr = ": " & .Item(RowNo, "DEPARTMENT") & ""
                        If ChkBlackPrint.Checked = True Then
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        Else
                            If UCase(Trim(conset.compcode)) = "SRRA2" Then
                                e.Graphics.DrawString(PrintStr, aFont5, Brushes.Red, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            Else
                                e.Graphics.DrawString(PrintStr, aFont5, Brushes.Chartreuse, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            End If
                        End If
                        LnCnt = LnCnt + 1
                        PrintStr = "PRESENT DAYS"
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        ' PRESENT DAYS, MONTHLY SALARY and the amount rows below are drawn in
                        ' black with no ChkBlackPrint test. Only the captions' coloured details
                        ' change with that box.
                        PrintStr = ": " & .Item(RowNo, "OpeLeave") & ""
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        LnCnt = LnCnt + 1

                        PrintStr = Format(DtpToDate.Value, "MMM/yyyy")
                        If ChkBlackPrint.Checked = True Then
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        Else
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Red, LeftMargin + 0, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        End If
                        PrintStr = "MONTHLY SALARY"
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 75, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        PrintStr = ": " & IIf(Val(.Item(RowNo, "SALARY") & "") = 0, "", Format(Val(.Item(RowNo, "SALARY") & ""), "0"))
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        LnCnt = LnCnt + 1
                        PrintStr = "LEAVE SALARY"
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        PrintStr = IIf(Val(.Item(RowNo, "LEAVE") & "") = 0, "", Format(Val(.Item(RowNo, "LEAVE") & ""), "0.0"))
                        If ChkBlackPrint.Checked = True Then
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 110, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        Else
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Red, LeftMargin + 110, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        End If
                        PrintStr = ": " & IIf(Val(.Item(RowNo, "LEAVEAMT") & "") = 0, "", Format(Val(.Item(RowNo, "LEAVEAMT") & ""), "0"))
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        LnCnt = LnCnt + 1
                        If Not Val(.Item(RowNo, "LeaveAmt") & "") = 0 And Not Trim(.Item(RowNo, "HoliDayRem") & "") = "" Then
                            PrintStr = "(" & Trim(.Item(RowNo, "HolidayRem") & "") & ")" & IIf(Val(.Item(RowNo, "SalPerDay") & "") = 0, "", " * " & Val(.Item(RowNo, "SalPerDay") & ""))
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            LnCnt = LnCnt + 1
                        End If

                        PrintStr = "ADVANCE"
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        PrintStr = ": " & IIf(Val(.Item(RowNo, "ADJJEWEL") & "") + Val(.Item(RowNo, "ADJADVANCE") & "") = 0, "", "-" & Format(Val(.Item(RowNo, "ADJJEWEL") & "") + Val(.Item(RowNo, "ADJADVANCE") & ""), "0"))
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        ' For SRRA2 only, a non-zero BalAdvance is printed beside ADVANCE in the
                        ' right-hand column, at x 350 and 400.
                        If UCase(Trim(conset.compcode)) = "SRRA2" Then
                            If Not Val(.Item(RowNo, "BalAdvance") & "") = 0 Then
                                PrintStr = "BAL"
                                e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 350, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                                PrintStr = ": " & IIf(Val(.Item(RowNo, "BalAdvance") & "") = 0, "", Format(Val(.Item(RowNo, "BalAdvance") & ""), "0"))
                                e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 400, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            End If
                        End If
                        LnCnt = LnCnt + 1
                        PrintStr = "FINE"
                        If Not Val(.Item(RowNo, "ProTax") & "") = 0 Then
                            PrintStr = "PRO.TAX : " & Val(.Item(RowNo, "ProTax") & "") & "     FINE"
                        End If
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        PrintStr = ": " & IIf(Val(.Item(RowNo, "Fine") & "") = 0, "", "-" & Format(Val(.Item(RowNo, "Fine") & ""), "0"))
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))

                        LnCnt = LnCnt + 1
                        PrintStr = "BATA"
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        ' Unlike the compact slip, the cover slip prints no NIGHTS detail beside
                        ' BATA for any company code.
                        PrintStr = ": " & IIf(Val(.Item(RowNo, "BATAAMT") & "") = 0, "", Format(Val(.Item(RowNo, "BATAAMT") & ""), "0"))
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))

                        LnCnt = LnCnt + 1
                        PrintStr = "INCENTIVE"
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                        PrintStr = ": " & IIf(Val(.Item(RowNo, "INCENTIVE") & "") = 0, "", Format(Val(.Item(RowNo, "INCENTIVE") & ""), "0"))
                        e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))

                        LnCnt = LnCnt + 1
                        If Not Val(.Item(RowNo, "PF") & "") = 0 Or Not Val(.Item(RowNo, "ESI") & "") = 0 Then
                            PrintStr = "PF"
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            PrintStr = ": " & Val(.Item(RowNo, "PF") & "") * -1

                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 30, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            PrintStr = "ESI"
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0 + 130, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            PrintStr = ": " & Val(.Item(RowNo, "ESI") & "") * -1
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 160, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))

                            e.Graphics.DrawString(": " & Val(Val(.Item(RowNo, "PF") & "") * -1) + Val(Val(.Item(RowNo, "ESI") & "") * -1), aFont5, Brushes.Black, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            LnCnt = LnCnt + 1
                        End If

                        If Not Val(.Item(RowNo, "AdjtBANK") & "") = 0 Then
                            ' TOTAL, BANK and NET go in the right-hand column beside the three
                            ' rows above. LnCnt is stepped back 3, 2 and 1, and restored after
                            ' each. With a PF/ESI row, those three rows are BATA, INCENTIVE and
                            ' PF. Without one, LnCnt has already been advanced past INCENTIVE, so
                            ' they are FINE, BATA and INCENTIVE.
                            LnCnt = LnCnt - 3
                            PrintStr = "TOTAL"
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0 + 350, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            PrintStr = ": " & IIf(Val(.Item(RowNo, "Balance") & "") + Val(.Item(RowNo, "AdjtBANK") & "") = 0, "", Format(Val(.Item(RowNo, "Balance") & "") + Val(.Item(RowNo, "AdjtBANK") & ""), "0"))
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 400, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            LnCnt = LnCnt + 3

                            LnCnt = LnCnt - 2
                            PrintStr = "BANK"
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 350, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            PrintStr = ": " & IIf(Val(.Item(RowNo, "AdjtBANK") & "") = 0, "", Format(Val(.Item(RowNo, "AdjtBANK") & ""), "0"))
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 400, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            LnCnt = LnCnt + 2

                            LnCnt = LnCnt - 1
                            PrintStr = "NET"
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 350, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            PrintStr = ": " & IIf(Val(.Item(RowNo, "Balance") & "") = 0, "", Format(Val(.Item(RowNo, "Balance") & ""), "0"))
                            ' This colour choice depends only on the company code and does not
                            ' consult ChkBlackPrint, so SRRA2 gets a red NET value whether or not
                            ' black printing is ticked.
                            If UCase(Trim(conset.compcode)) = "SRRA2" Then
                                e.Graphics.DrawString(PrintStr, aFont5, Brushes.Red, LeftMargin + 400, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            Else
                                e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 400, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            End If
                            ' After the three step-backs and restores, LnCnt is one below where
                            ' this branch began, so this add returns it exactly there. LnCnt is
                            ' reset to 0 before the page ends in any case.
                            LnCnt = LnCnt + 1
                        Else
                            PrintStr = "NET.PAY"
                            e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 0, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            PrintStr = ": " & IIf(Val(.Item(RowNo, "Balance") & "") = 0, "", Format(Val(.Item(RowNo, "Balance") & ""), "0"))
                            If UCase(Trim(conset.compcode)) = "SRRA2" Then
                                e.Graphics.DrawString(PrintStr, aFont5, Brushes.Red, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            Else
                                e.Graphics.DrawString(PrintStr, aFont5, Brushes.Black, LeftMargin + 250, (LnCnt * 25) + Val(LnC1 + Val(TxtTop.Text)))
                            End If
                            LnCnt = LnCnt + 1
                        End If

                        ' Every cover slip ends its page. currow moves to this row so the next
                        ' call continues after it.
                        pageno = pageno + 1
                        LnCnt = 0
                        LnC1 = 16
                        currow = RowNo
                        If TotalRecord > 0 Then e.HasMorePages = True
                        GoTo Line3
                    End If
                End If
            Next RowNo

            If CountR = 1 Or CountR = 3 Then
            Else
            End If
Line3:
            ' This clears HasMorePages once every selected row has been counted, whichever path
            ' reached here.
            If TotalRecord = 0 Then
                e.HasMorePages = False
            End If
            pn.Dispose()
            ' Each Nothing check skips a font that this call's path never created. The compact
            ' path draws with the TxtAmount and TxtAmount1 fonts, which belong to the form's
            ' controls and are not disposed here.
            If Not aFont Is Nothing Then aFont.Dispose()
            If Not aFont1 Is Nothing Then aFont1.Dispose()
            If Not aFont2 Is Nothing Then aFont2.Dispose()
            If Not aFont3 Is Nothing Then aFont3.Dispose()
            If Not aFont4 Is Nothing Then aFont4.Dispose()
            If Not aFont5 Is Nothing Then aFont5.Dispose()
            If Not aFont6 Is Nothing Then aFont6.Dispose()
            If Not aFont7 Is Nothing Then aFont7.Dispose()
            If Not aFont8 Is Nothing Then aFont8.Dispose()
            If Not aFont9 Is Nothing Then aFont9.Dispose()
        End With
    End Sub
End Class
