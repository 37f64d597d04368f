' Copies daily price records from data folders, read through the METALIB reader component, into a
' StockData table in SQL Server. The process button splits the comma-separated subfolder list and
' opens each folder with one reader that steps through its master records. For each security it
' opens a second reader that steps through the daily records. Each record becomes one INSERT,
' built column by column, that carries the user's segment and subsegment. A progress label and
' DoEvents keep the form visibly active during the loop.
Imports BELRATO
Imports System.Data.SqlClient

Public Class frmDBDumpData
    Private Sub cmdProcess_Click(sender As Object, e As EventArgs) Handles cmdProcess.Click
        Dim myMetaLib As METALIBLib.MLRegistration

        Dim sSQL, sFolders(), str, sCS As String
        sCS = "Data Source=203.0.113.10\SQLEXPRESS;Initial Catalog=MarketData;User Id=sa;Password=YOUR_PASSWORD;"
        Dim myMSReader As METALIBLib.MLReader
        Dim myMSReaderSec As METALIBLib.MLReader
        Dim sPath As String

        Try
            ' If the component cannot be created, End terminates the whole application, not just
            ' this handler.
            myMetaLib = New METALIBLib.MLRegistration()
        Catch ex As Exception
            MsgBox("This installation has invalid version of Metalib! Aborting data downloading operation.")
            End
        End Try

        myMetaLib.SetRegistrationInfo("YOUR_REGISTERED_NAME", "YOUR_REGISTRATION_KEY")
        ' Entries are trimmed only for the empty check, so "A, B" yields "A" and " B", and the
        ' second path keeps its leading space.
        sFolders = txtSubFolders.Text.Split(",")
        lblCounter.Visible = True

        For Each str In sFolders
            If str.Trim <> "" Then
                myMSReader = New METALIBLib.MLReader
                sPath = txtPath.Text + "\" + str
                myMSReader.OpenDirectory(sPath)
                'now navigate securities at this path
                While myMSReader.iMaRecordsLeft > 0
                    myMSReader.ReadMaster()
                    myMSReaderSec = New METALIBLib.MLReader
                    ' The master record supplies the security's file name, which is stripped of
                    ' unprintable characters before the second reader opens it.
                    myMSReaderSec.OpenSecurityByFilename(General.RemoveUnPrintableChars(myMSReader.sMaSecFileName))

                    While myMSReaderSec.iSeRecordsLeft > 0
                        lblCounter.Text = General.RemoveUnPrintableChars(myMSReaderSec.sMaSecSymbol) + "/" + myMSReaderSec.iSeDate.ToString() + " / " + myMSReaderSec.dSeClose.ToString()
                        lblCounter.Refresh()
                        ' When checked, the reader jumps to the end and steps back one record, so
                        ' the day read is the final one in the security file.
                        If chkLast.Checked Then
                            myMSReaderSec.SeekToEnd
                            myMSReaderSec.Seek(-1)
                            myMSReaderSec.ReadDay()
                        Else
                            myMSReaderSec.ReadDay()
                        End If

                        Dim sSQLAdd, sSQLValues, sDate As String
                        ' BuildSQLForInsert appends to both lists in place, so they must start
                        ' empty for each record or the columns of the previous insert would carry
                        ' over.
                        sSQLAdd = ""
                        sSQLValues = ""
                        'add base stock info
                        DataLibrary.BuildSQLForInsert(sSQLAdd, sSQLValues, "StockSymbol", "@StockSymbol")
                        DataLibrary.BuildSQLForInsert(sSQLAdd, sSQLValues, "StockName", "@StockName")
                        DataLibrary.BuildSQLForInsert(sSQLAdd, sSQLValues, "Segment", "@Segment")
                        DataLibrary.BuildSQLForInsert(sSQLAdd, sSQLValues, "SubSegment", "@SubSegment")

                        'now add candle info
                        Dim iInDate As Integer = myMSReaderSec.iSeDate
                        sDate = iInDate.ToString
                        ' The reader gives the date as a number, which is turned into the internal
                        ' date format and then into an SQL date at midnight.
                        sDate = Metastock.DateFromYYMMDDToInternalFormat(sDate)
                        DataLibrary.BuildSQLForInsert(sSQLAdd, sSQLValues, "CandleDate", DateLibrary.ConvertDateInternalToSQL(sDate, "00:00"))
                        DataLibrary.BuildSQLForInsert(sSQLAdd, sSQLValues, "O", myMSReaderSec.dSeOpen.ToString)
                        DataLibrary.BuildSQLForInsert(sSQLAdd, sSQLValues, "H", myMSReaderSec.dSeHigh.ToString)
                        DataLibrary.BuildSQLForInsert(sSQLAdd, sSQLValues, "L", myMSReaderSec.dSeLow.ToString)
                        DataLibrary.BuildSQLForInsert(sSQLAdd, sSQLValues, "C", myMSReaderSec.dSeClose.ToString)
                        DataLibrary.BuildSQLForInsert(sSQLAdd, sSQLValues, "V", myMSReaderSec.dSeVolume.ToString)
                        DataLibrary.BuildSQLForInsert(sSQLAdd, sSQLValues, "OI", myMSReaderSec.dSeOpenInterest.ToString)

                        sSQL = "INSERT INTO StockData" + sSQLAdd + " VALUES " + sSQLValues
                        Try
                            ' A new connection is opened and disposed for every record inserted.
                            Using conn As New SqlConnection(sCS)
                                Using cmd As New SqlCommand(sSQL, conn)
                                    cmd.Parameters.AddWithValue("@StockSymbol", General.RemoveUnPrintableChars(myMSReaderSec.sMaSecSymbol))
                                    cmd.Parameters.AddWithValue("@StockName", General.RemoveUnPrintableChars(myMSReaderSec.sMaSecName))
                                    cmd.Parameters.AddWithValue("@Segment", txtSegment.Text)
                                    cmd.Parameters.AddWithValue("@SubSegment", txtSubSegment.Text)
                                    conn.Open()
                                    cmd.ExecuteNonQuery()
                                End Using
                            End Using
                        Catch ex As Exception
                            MsgBox(ex.Message)
                            ' Exit For leaves the folder loop entirely, so an insert error stops
                            ' all remaining records and folders, and control goes straight to
                            ' hiding the label and the Done message.
                            Exit For
                        End Try

                        Application.DoEvents()
                        Application.DoEvents()
                    End While
                    ' Each security's reader is closed before the next master record is read.
                    myMSReaderSec.CloseSecurity()

                End While
                myMSReader.CloseDirectory()
            End If
        Next
        lblCounter.Visible = False
        MsgBox("Done")
    End Sub

    Private Sub frmDBDumpData_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
