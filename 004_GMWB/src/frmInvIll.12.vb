Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' frmInvIll members that GMWB and InvIllustrator share word for word; InvIllustrator compiles
''' this file by link.
''' </summary>
Partial Class frmInvIll

    ''' <summary>
    ''' Adds a text column to a table of agentclient.csm when an older file lacks it.
    ''' </summary>
    Private Sub UpdateACForSource(ByVal tableName As String, ByVal columnName As String, ByVal columnType As DAO.DataTypeEnum, ByVal size As Integer)
        Dim objCn As New OleDbConnection(agentConnectionString)
        Dim objDR As OleDbDataReader
        Dim i As Integer
        Dim found As Boolean = False
        objCn.Open()
        objDR = New OleDbCommand("SELECT * FROM " & tableName & " WHERE 1=0", objCn).ExecuteReader()
        For i = 0 To objDR.FieldCount - 1
            If objDR.GetName(i).ToLower = columnName.ToLower Then found = True
        Next
        objDR.Close()
        If Not found And columnType = DAO.DataTypeEnum.dbText Then
            Dim cmd As New OleDbCommand("ALTER TABLE " & tableName & " ADD COLUMN " & columnName & " TEXT(" & size.ToString & ")", objCn)
            cmd.ExecuteNonQuery()
        End If
        objCn.Close()
    End Sub

End Class
