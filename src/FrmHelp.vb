''' <summary>
''' Fills a read-only style help pane with step-by-step instructions chosen by the shared setting
''' conset.HELPCONTENT, which another part of the program must set before this form opens. The
''' button handler wipes the RichTextBox and then appends one of two fixed texts: a short login
''' guide or a long keyboard walkthrough for wholesale purchase entry. The Load handler calls that
''' same routine directly, so the matching text is already shown when the form appears, and clicking
''' the button again only redraws it from the current setting. Any other setting leaves the box
''' empty.
''' </summary>
Public Class FrmHelp
    ''' <summary>
    ''' Builds the help text from scratch on each call, reading conset.HELPCONTENT at the moment of
    ''' the call rather than caching it. The sender and e arguments are never used, which lets the
    ''' Load handler call this routine with any values. The match ignores case and surrounding
    ''' spaces, so a setting of " login " trims to "login" and upper-cases to "LOGIN", which selects
    ''' the first branch.
    ''' </summary>
    Private Sub cmdOperLogRelease_Click(sender As Object, e As EventArgs) Handles cmdOperLogRelease.Click
        ' Clearing first keeps repeated clicks or reloads from stacking copies of the text. It
        ' also leaves the box blank when neither branch matches, because nothing is appended
        ' afterwards.
        Me.RichTextBox1.Clear()
        ' The trim and upper-case step is done again in each condition instead of once in a
        ' variable. A Nothing setting becomes an empty string through the Visual Basic Trim and
        ' UCase functions, so it falls through both branches and shows nothing.
        If UCase(Trim(conset.HELPCONTENT)) = "LOGIN" Then
            ' Every appended line ends with vbCrLf, so each sentence or step starts on its own row
            ' in the box, in the order it is appended.
            RichTextBox1.AppendText("IT IS USING FOR USER ENTER THE MAIN SCREEN AND CHANGE THE USER." & vbCrLf)
            RichTextBox1.AppendText("1. SELECT THE USER NAME" & vbCrLf)
            RichTextBox1.AppendText("2. PRESS ENTER KEY" & vbCrLf)
            RichTextBox1.AppendText("3. PUT THE PASSWORD" & vbCrLf)
            RichTextBox1.AppendText("4. PRESS ENTER KEY {OR) CLICK LOGIN OPTION" & vbCrLf)

        ElseIf UCase(Trim(conset.HELPCONTENT)) = "PHARMAWHOLESALEPURCHASE" Then
            RichTextBox1.AppendText(vbTab & "1. CLICK ADD" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "NEW ENTRY [PURCHASE ADD]" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "2. PARTY NAME SELECT [F1 REFRESH]" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "3. PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "4. CREDITY DAYS" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "5. PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "6. BRANCH NAME" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "7. PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "8. PO_NO" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "9. PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "10.PBRANCH" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "11.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "12.ENTRY DATE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "13.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "14.INVOICE DATE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "15.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "16.BILLNO [MANATORY]" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "17.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "18.ITEM NAME TYPE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "19.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "20.CASE QTY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "21.PRESS ENTER KEY" & vbTab & vbCrLf)
            ' Bracketed notes such as "[NOT CHANGE]" and "[MANATORY]" are plain text shown to the
            ' user. Nothing here enforces them.
            RichTextBox1.AppendText(vbTab & "22.PIECES ENTRY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "23.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "23.FREE PIECES ENTRY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "24.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "25.RATE ENTRY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "26.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "27.DISCOUNT PERCENTAGE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "28.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "29.DISCOUNT ENTRY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "30.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "31.OTHERS DISCOUNT PERCENTAGE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "32.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "33.OTHER DISCOUNT" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "34.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "35.NET AMOUNT [NOT CHANGE]" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "36.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "37.EXCISE DUTY PERCENTAGE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "38.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "37.EXCISE DUTY AMOUNT [NOT CHANGE]" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "38.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "39.CESS ON DUTY PERCENTAGE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "40.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "41.CESS ON DUTY AMOUNT [NOT CHANGE]" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "42.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "43.HR. EDU. CESS PERCENTAGE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "44.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "45.HR. EDU.CESS AMOUNT [NOT CHANGE]" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "46.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "47.VAT PERCENTAGE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "48.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "49.VAT PERCENTAGE AMOUNT [NOT CHANGE]" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "50.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "51.AMOUNT [NOT CHANGE]" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "52.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "53.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "54.PUR RATE [NOT CHANGE]" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "55.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "56.MRP" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "57.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "58.SALE RATE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "59.PRESS ENTER KEY" & vbTab & vbCrLf)
            ' This step's bracketed remark points the user to a multi-rate setting on the party's
            ' master record. Like the other notes, it is advisory text only.
            RichTextBox1.AppendText(vbTab & "60.CASH RATE [IT MEANS YOU ARE FIXING MULTY RATE LEVEL OF THE PARTY IN ADDRESS MASTER OTHERS SELECTION]" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "61.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "62.CREDIT RATE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "63.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "64.FUNCTION RATE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "65.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "66.STAFF RATE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "67.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "68.COMMISSION RATE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "69.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "70.BATCH NO EXAMPLE : B24" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "71.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "72.EXPIRY [YOU CAN TICK FOR VALID EXPIRY DATE]" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "73.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "74.BARCODE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "75.PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "76.PURCHASE / PURCHASE RETURN" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "77.PRESS ENTER KEY" & vbTab & vbCrLf)

            ' A line holding only tabs and a line break shows as a visual blank line. These
            ' separate the per-item steps from the closing instructions that follow.
            RichTextBox1.AppendText(vbTab & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "GOTO TO THEN NEXT ITEM AS PER ABOVE PROCESS" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & vbTab & vbCrLf)
            ' After the per-item loop, the guide describes how to finish item entry: press Escape
            ' or the * key. It then moves on to transport charges and the save sequence.
            RichTextBox1.AppendText(vbTab & "YOU CAN ALL ITEMS ENTERED THEN PRESS ESCAPE KEY (OR) PRESS * KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "TRANSPORT CHAGES FOCUS" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "YOU CAN ADD THEN PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & vbTab & vbCrLf)
            ' The closing part lists the keys that lead into saving in order. Escape is pressed
            ' first, then round-off is confirmed with Enter twice, ending at a Yes/No save prompt.
            RichTextBox1.AppendText(vbTab & "PRESS ESCAPE KEY FOR GOTO SAVE PROCEDURE" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "ROUND OFF" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "PRESS ENTER KEY" & vbTab & vbCrLf)
            RichTextBox1.AppendText(vbTab & "MSGBOX DO YOU WANT SAVE [YES/NO]" & vbTab & vbCrLf)

        End If

    End Sub

    ''' <summary>
    ''' Calling the click handler directly shows the help text as soon as the form opens, without
    ''' the user pressing the button. The button and conset.SKClick are passed only to satisfy the
    ''' handler's signature, since it reads neither argument. Because the text depends on
    ''' conset.HELPCONTENT, that value has to be set before the form is shown.
    ''' </summary>
    Private Sub FrmHelp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cmdOperLogRelease_Click(cmdOperLogRelease, conset.SKClick)
    End Sub
End Class
