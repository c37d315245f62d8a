' Supplies business-rule lookups for controls: the min and max limits from a control's red-flag
' list, and a localized message read from a password-protected Access database through DAO.
' GetMessage fetches the message for a form and control pair, then fills its #var1 and #var2
' placeholders with the limits from GetMinLimits and GetMaxLimits, formatted for fr-CA or en-CA.
' Option Compare Text makes the string comparisons and InStr calls here case-insensitive.
Option Compare Text
Imports DAO

Friend Class BizRules

#Region " IRedFlagable - CrossCutting Method "

    ''' <summary>
    ''' Returns 0 unless the control's red-flag list has an item under the control's Name with
    ''' min/max applicable; MinAllowed must then parse as a Double or Parse raises.
    ''' </summary>
    Function GetMinLimits(ByRef sControl As System.Windows.Forms.Control) As Double
        Dim iFlagged As IRedFlagable = CType(sControl, IRedFlagable)
        Dim myLimit As Double
        If Not iFlagged Is Nothing Then
            Dim myRedFlaglist As RedFlagList = iFlagged.GetRedFlagList
            If Not myRedFlaglist Is Nothing Then
                If myRedFlaglist.Contains(sControl.Name) Then
                    Dim myRedFlagItem As RedFlagItem = myRedFlaglist.Item(sControl.Name)
                    If (myRedFlagItem.IsMinMaxApplicable) Then
                        myLimit = Double.Parse(myRedFlagItem.MinAllowed)
                    End If
                End If
            End If
        End If
        Return myLimit
    End Function

    ''' <summary>
    ''' Same lookup as GetMinLimits, reading MaxAllowed instead.
    ''' </summary>
    Function GetMaxLimits(ByRef SControl As System.Windows.Forms.Control) As Double
        Dim iFlagged As IRedFlagable = CType(SControl, IRedFlagable)
        Dim myLimit As Double

        If Not iFlagged Is Nothing Then
            Dim myRedFlaglist As RedFlagList = iFlagged.GetRedFlagList
            If Not myRedFlaglist Is Nothing Then
                If myRedFlaglist.Contains(SControl.Name) Then
                    Dim myRedFlagItem As RedFlagItem = myRedFlaglist.Item(SControl.Name)
                    If (myRedFlagItem.IsMinMaxApplicable) Then
                        myLimit = Double.Parse(myRedFlagItem.MaxAllowed)
                    End If
                End If
            End If
        End If
        Return myLimit
    End Function

#End Region

#Region " Language Property - CrossCutting Method "

#Region " Tables Needed "
    'Controls
    'Messages
#End Region

    Function GetMessage(ByRef myControl As System.Windows.Forms.Control, _
                        ByVal dbPath As String, _
                        ByVal pwd As String, _
                        ByVal QuoteID As String, _
                        ByVal lang As String) As String

        Dim myMsg As String = ""
        Dim myEngine As New DAO.DBEngineClass
        Dim myDB As Database
        Dim label As String
        Dim MinimumPurchase As String = String.Empty
        Dim MaximumPurchase As String = String.Empty
        Dim myRST As Recordset
        Dim cultureInfo As System.Globalization.CultureInfo

        ' Opens the database shared and read-only, passing the password through the connect
        ' string.
        myDB = myEngine.OpenDatabase(dbPath, False, True, String.Format(";pwd={0}", pwd))
        Dim CaptionField As String
        Dim CultureString As String

        ' Any lang other than French, compared case-insensitively, gives the English message
        ' column and en-CA formatting.
        If lang = "French" Then
            CaptionField = "Messages.MsgFrench"
            CultureString = "fr-CA"
        Else
            CaptionField = "Messages.MsgEnglish"
            CultureString = "en-CA"
        End If
        cultureInfo = New System.Globalization.CultureInfo(CultureString)

        ' The form and control names go in as DAO query parameters rather than being joined into
        ' the SQL text.
        Dim mySQL As String = "PARAMETERS pFormName Text ( 255 ), pControl Text ( 255 ); SELECT " & CaptionField
        mySQL &= " FROM Controls INNER JOIN Messages "
        mySQL &= " ON Controls.MsgId = Messages.MsgId"
        mySQL &= " WHERE Controls.FormName=[pFormName]"
        mySQL &= " AND Controls.Control=[pControl]"
        Dim myQuery As QueryDef = myDB.CreateQueryDef("", mySQL)
        myQuery.Parameters("pFormName").Value = QuoteID
        myQuery.Parameters("pControl").Value = myControl.Name
        myRST = myQuery.OpenRecordset(RecordsetTypeEnum.dbOpenForwardOnly, RecordsetOptionEnum.dbReadOnly)
        ' With no matching row both EOF and BOF are set, and the method returns an empty string.
        If Not (myRST.EOF And myRST.BOF) Then
            myMsg = CStr(myRST.Fields(0).Value)
            If InStr(myMsg, "#var1") Then
                Dim myLimit As Double = GetMinLimits(myControl)
                ' A limit strictly between 0 and 10 keeps its decimals via CStr, e.g. 7.5 stays
                ' 7.5; anything else is rounded and grouped, e.g. 2500 gives 2,500 under an
                ' English culture.
                If myLimit / 10 > 0 And myLimit / 10 < 1 Then
                    MinimumPurchase = CStr(myLimit)
                Else
                    If CultureString = "fr-CA" Then
                        MinimumPurchase = myLimit.ToString("#,###,##0", cultureInfo)
                    ElseIf CultureString = "en-CA" Then
                        ' Format follows the current thread culture, not the en-CA object built
                        ' above.
                        MinimumPurchase = Format(myLimit, "#,###,##0")
                    End If
                End If

                myMsg = Replace(Expression:=myMsg, Find:="#var1", Replacement:=MinimumPurchase, Compare:=CompareMethod.Text)

            End If
            If InStr(myMsg, "#var2") Then

                ' The maximum has no small-value branch, so it is always rounded to a whole
                ' number, e.g. 7.5 becomes 8.
                Dim myLimit As Double = GetMaxLimits(myControl)
                If CultureString = "fr-CA" Then
                    MaximumPurchase = myLimit.ToString("#,###,##0", cultureInfo)
                ElseIf CultureString = "en-CA" Then
                    MaximumPurchase = Format(myLimit, "#,###,##0")
                End If
                myMsg = Replace(Expression:=myMsg, Find:="#var2", Replacement:=MaximumPurchase, Compare:=CompareMethod.Text)
            End If
        End If

        ' Closes the recordset, query and database in reverse order of opening.
        myRST.Close()
        myQuery.Close()
        myDB.Close()

        myRST = Nothing
        myDB = Nothing
        Return myMsg
    End Function
#End Region

End Class
