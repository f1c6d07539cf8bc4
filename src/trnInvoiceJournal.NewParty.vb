' Adds parties to the party master from the invoice journal form and relabels its tax fields
' between pre-GST and GST captions. GetNewRecordParty reopens the shared connection and builds a
' new code from the party name and the highest existing suffix. It then reuses an existing party's
' code or inserts a new row. It shares the class-level sqlDataSet, sqlCommand, sqlAdapter and
' sqlString fields, so each query clears the dataset's tables first. ChangeLableFromVatToGst picks
' captions from the accounting year and, for 2017-2018, the invoice date.
Imports System.Data.SqlClient
Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

    Protected Sub GetNewRecordParty()
        Dim lStart, intCode As Integer
        Dim pcode, partycode As String

        ' The shared connection is closed and reopened so every call starts from pSQLConnection,
        ' whatever state earlier code left it in.
        If sqlPrimaryCon.State = ConnectionState.Open Then
            sqlPrimaryCon.Close()
        End If
        sqlPrimaryCon.ConnectionString = pSQLConnection
        sqlPrimaryCon.Open()
        pcode = ""

        If ddlijPartyName.Text.Trim.Length = 0 Then
            MsgBox(" Party Name can't be blank ")
            ddlijPartyCode.Text = ""
            ddlijPartyName.Focus()
            Exit Sub
        End If

        ' Collects the first two characters with codes 65 to 90 (A to Z), so "Acme Brick Co"
        ' yields "AB" and lowercase letters are skipped.
        For lStart = 0 To ddlijPartyName.Text.Trim.Length - 1
            If (Asc(ddlijPartyName.Text.Trim.Substring(lStart, 1)) >= 65) And (Asc(ddlijPartyName.Text.Trim.Substring(lStart, 1)) <= 90) Then
                pcode = pcode & ddlijPartyName.Text.Trim.Substring(lStart, 1)
                If pcode.Trim.Length = 2 Then Exit For
            End If
        Next
        ' A name with fewer than two capital letters, such as "acme", cannot form a prefix and is
        ' rejected.
        If pcode.Trim.Length < 2 Then
            MsgBox("Party Name Invalid ")
            ddlijPartyCode.Text = ""
            ddlijPartyName.Focus()
            Exit Sub
        Else
            If pcode.Trim.Length > 2 Then pcode = pcode.Trim.Substring(0, 2)

            sqlDataSet.Tables.Clear()
            ' Takes the highest three-character suffix among non-deleted parties with this prefix;
            ' a blank or null DeleteCode marks a live row.
            sqlString = "Select Max(Right(PartyCode,3)) as Code from mstParty " & _
                        "        Where Left(PartyCode,2)=@PartyPrefix" & _
                        "        And (Len(DeleteCode)=0 OR DeleteCode Is Null)"
            sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
            sqlCommand.Parameters.AddWithValue("@PartyPrefix", pcode)
            sqlAdapter = New SqlDataAdapter
            sqlAdapter.SelectCommand = sqlCommand
            sqlAdapter.Fill(sqlDataSet, "mParty")
            ' With no match, Max returns NULL, ToString gives an empty string and Val gives 0, so
            ' numbering starts at 1; an existing "AB007" gives 7, then 8.
            intCode = Val(sqlDataSet.Tables("mParty").Rows(0).Item("Code").ToString)
            If intCode = 0 Then
                intCode = 1
            Else
                intCode = intCode + 1
            End If
            partycode = CStr(intCode)

            ' Pads the number to three digits, so prefix "AB" and 8 become "AB008".
            ddlijPartyCode.Text = pcode & partycode.Trim.PadLeft(3, "0"c).ToString

            ' The generated code is already in the field, but a live party with the same name
            ' overrides it and nothing is inserted.
            sqlDataSet.Tables.Clear()
            sqlString = "Select PartyCode from mstParty " & _
                        "        Where PartyName=@PartyName And " & _
                        "       (Len(DeleteCode)=0 OR DeleteCode Is Null)"
            sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
            sqlCommand.Parameters.AddWithValue("@PartyName", ddlijPartyName.Text)
            sqlAdapter = New SqlDataAdapter
            sqlAdapter.SelectCommand = sqlCommand
            sqlAdapter.Fill(sqlDataSet, "mPartyT")
            If sqlDataSet.Tables("mPartyT").Rows.Count > 0 Then
                ddlijPartyCode.Text = sqlDataSet.Tables("mPartyT").Rows(0).Item("PartyCode").ToString
                Exit Sub
            End If

            sqlString = "Insert into mstParty (PartyCode,PartyName,EntryCode,EntryDate,TransDate) " & _
                        " Values (" & _
                        "         @PartyCode " & _
                        ",@PartyName ,   " & _
                        "    @EntryCode,GetDate(),GetDate()) "
            sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
            sqlCommand.Parameters.AddWithValue("@PartyCode", ddlijPartyCode.Text)
            sqlCommand.Parameters.AddWithValue("@PartyName", ddlijPartyName.Text)
            ' When pUserCode is Nothing, an empty string is stored as EntryCode.
            sqlCommand.Parameters.AddWithValue("@EntryCode", If(pUserCode, String.Empty))
            ' The insert runs through a reader that is closed at once, which frees the shared
            ' connection for later commands.
            sqlReader = sqlCommand.ExecuteReader
            sqlReader.Close()
        End If
    End Sub

    Private Sub ChangeLableFromVatToGst()
        ' pAccYear is compared as text, so "2016-2017" sorts below "2017-2018" and keeps the older
        ' tax captions.
        If pAccYear < "2017-2018" Then
            lblijCustomTotal.Text = "Custom Duty"
            Me.lblijCustomRegnNo.Text = "Custom Duty No"
            Me.lblijServiceTotal.Text = "Service Tax"
            Me.lblijServiceNo.Text = "Service Tax No"
            lblijVATTotal.Text = "VAT"
            Me.lblijVATNo.Text = "VAT No"
            Me.lblhAccOtherTaxes.Text = "Other Tax"
            Me.lblOthRegn.Text = "Other Tax No"
        Else
            ' In 2017-2018 with a date entered, invoices before 1 July 2017 keep the older
            ' captions. Later years, and 2017-2018 with no date, fall to the GST captions.
            If Not IsDBNull(txtijDate.Value) And pAccYear = "2017-2018" Then
                If DateTime.Parse(txtijDate.Text) < New Date(2017, 7, 1) Then
                    Me.lblijCustomTotal.Text = "Custom Duty"
                    Me.lblijCustomRegnNo.Text = "Custom Duty No"
                    Me.lblijServiceTotal.Text = "Service Tax"
                    Me.lblijServiceNo.Text = "Service Tax No"
                    lblijVATTotal.Text = "VAT"
                    Me.lblijVATNo.Text = "VAT No"
                    Me.lblhAccOtherTaxes.Text = "Other Tax"
                    Me.lblOthRegn.Text = "Other Tax No"
                Else
                    ' The GST captions reuse the older labels: customs becomes IGST, service tax
                    ' SGST, VAT CGST and other tax GST.
                    Me.lblijCustomTotal.Text = "IGST"
                    Me.lblijCustomRegnNo.Text = "IGST No"
                    Me.lblijServiceTotal.Text = "SGST"
                    Me.lblijServiceNo.Text = "SGST No"
                    Me.lblijVATTotal.Text = "CGST"
                    Me.lblijVATNo.Text = "CGST No"
                    Me.lblhAccOtherTaxes.Text = "GST"
                    Me.lblOthRegn.Text = "GST No"

                End If
            Else
                Me.lblijCustomTotal.Text = "IGST"
                Me.lblijCustomRegnNo.Text = "IGST No"
                Me.lblijServiceTotal.Text = "SGST"
                Me.lblijServiceNo.Text = "SGST No"
                Me.lblijVATTotal.Text = "CGST"
                Me.lblijVATNo.Text = "CGST No"
                Me.lblhAccOtherTaxes.Text = "GST"
                Me.lblOthRegn.Text = "GST No"

            End If
        End If
    End Sub

End Class
