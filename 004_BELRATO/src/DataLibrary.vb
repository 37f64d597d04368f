Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.sqlclient
Imports System.Math
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Public Class DataLibrary

	Public Shared Function GetColumnValue(ByRef dreader As OleDbDataReader, ByVal sCol As String) _
		As String
		Try
			If dreader(sCol) Is DBNull.Value Then
				Return ""
			Else
				Return CStr(dreader(sCol))
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	Public Shared Function GetColumnValue(ByRef dreader As SqlDataReader, ByVal sCol As String) _
		As String
		Try
			If dreader(sCol) Is DBNull.Value Then
				Return ""
			Else
				Return CStr(dreader(sCol))
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	Public Shared Function GetColumnValue(ByRef drow As DataRow, ByVal sCol As String) _
		As String
		Try
			If drow(sCol) Is DBNull.Value Then
				Return ""
			Else
				Return CStr(drow(sCol))
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	Public Shared Function EncloseStrInQuotes(ByVal sStr As String) As String
		'doubles up single apostrophes used as the end and beginning of a string and then encloses
		'the string again in apostrophes.
		Dim sTmp As String

		sTmp = Replace(sStr, "'", "''")
		sTmp = "'" & sTmp & "'"
		Return sTmp

	End Function

	Public Shared Sub BuildSQLForInsert(ByRef sFieldList As String, ByRef sValList As String, ByRef strFldName As String, ByVal strValue As String)

		If strValue = "''" Or strValue = "" Then strValue = "NULL"		'for when table is being initialized
        If (Mid(strFldName, 1, 1) = "[") And Mid(strFldName, Len(strFldName), Len(strFldName)) = "]" Then
        ElseIf InStr(1, strFldName, " ") > 0 Then		'enclose fieldnames with spaces in them
            strFldName = "[" & strFldName & "]"
        End If

		If sFieldList = "" Then
			sFieldList = "(" & strFldName & ")"
		Else
			sFieldList = Mid(sFieldList, 1, Len(sFieldList) - 1) & "," & strFldName & ")" 'replace trailing ')' and add new field then put ')' back on.
		End If

		If sValList = "" Then
			sValList = "(" & strValue & ")"
		Else
			sValList = Mid(sValList, 1, Len(sValList) - 1) & "," & strValue & ")"
		End If

    End Sub

	Public Shared Sub BuildSQLForUpdate(ByRef sFieldList As String, ByRef strFldName As String, ByVal strValue As String)

		'slightly differnt because final list is strung together in the procedure that calls this one.
		If strValue = "" Then strValue = "null"
        If (Mid(strFldName, 1, 1) = "[") And Mid(strFldName, Len(strFldName), Len(strFldName)) = "]" Then
        ElseIf InStr(1, strFldName, " ") > 0 Then		'enclose fieldnames with spaces in them
            strFldName = "[" & strFldName & "]"
        End If

		If strValue = "''" Or strValue = "" Then strValue = "NULL"     'for when table is being initialized

		If sFieldList = "" Then
			sFieldList = "SET " & strFldName & " = " & strValue
		Else
			sFieldList = sFieldList & ", " & strFldName & " = " & strValue
		End If

    End Sub
	
    Public Shared Sub AddWhereClause(ByRef sSQL As String, ByVal sWhere As String, ByVal sOperator As String)

		If sSQL = "" Then
			sSQL = sSQL & sWhere
		Else
			sSQL = sSQL & " " & sOperator & " " & sWhere
		End If
	End Sub

	Public Shared Sub ClearTable(ByRef t As DataTable)
		If Not t Is Nothing Then t.Rows.Clear()
	End Sub

	Public Shared Function TableEmpty(ByRef t As DataTable) As Boolean
		Dim bEmpty As Boolean = True
		If t Is Nothing Then
		ElseIf t.Rows.Count <> 0 Then
			bEmpty = False
		End If
		TableEmpty = bEmpty
	End Function

End Class
