Namespace AlveLix
''' <summary>
''' Keeps a unit's downloaded data-logger records. Each decoded payload arrives as CSV lines; the
''' lines of one download go into one file, and the progress window follows the record numbers
''' until the last record has come.
''' </summary>
Module modDataLogger

    ''' <summary>The file of the download under way; empty until its first lines arrive.</summary>
    Public DataLoggerDownload_File As String = ""

    Public Sub DataLoggerDownload_SaveData(csv As String)
        If DataLoggerDownload_File = "" Then
            DataLoggerDownload_File = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments),
                "DataLogger_" & GlobalConfigDestination & "_" & Format(Date.Now, "yyyyMMdd_HHmmss") & ".csv")
            IO.File.WriteAllText(DataLoggerDownload_File, "Record,Seconds,Milliseconds,DateTime,Readings" & vbCrLf)
        End If
        IO.File.AppendAllText(DataLoggerDownload_File, csv)
    End Sub

    Public Sub DataloggerDownload_Progress(current As UInteger, last As UInteger)
        If current >= last Then
            If isFormLoaded(winProgress) Then winProgress.FinishNow()
            MyMsg("Data logger download complete." & vbCrLf & DataLoggerDownload_File, "Data Logger")
            DataLoggerDownload_File = ""
        Else
            winProgress.Show()
            winProgress.Text = "Downloading records..."
            winProgress.Percentage = CInt(current * 100 \ Math.Max(last, 1UI))
        End If
    End Sub

End Module
End Namespace
