' Extends the Visual Basic FileLogTraceListener to write a log into a folder chosen by the caller,
' flushing on every write and overwriting the file rather than appending to it. Every line passes
' through the WriteLine override, which adds a local timestamp and a tab. Because of this,
' record-error lines and exception lines carry the same stamp.
Option Strict On



Public Class ConvertFileLogTraceListener
  Inherits Global.Microsoft.VisualBasic.Logging.FileLogTraceListener

  Public Sub New(logDirPath As String, logBaseName As String)
    Me.AutoFlush = True
    Me.Location = Global.Microsoft.VisualBasic.Logging.LogFileLocation.Custom
    Me.CustomLocation = logDirPath
    Me.BaseFileName = logBaseName
    Me.Append = False
  End Sub

  Public Overrides Sub WriteLine(ByVal message As String)
    MyBase.WriteLine(
      String.Format("{0}{2}{1}",
        DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss"),
        message,
        vbTab
      )
    )
  End Sub

  Public Sub WriteRecordError(recordNo As Integer, recordStr As String, message As String)
    Me.WriteLine(
      String.Format("レコード異常{0}{1} 行目{2}{3}{4}{5}",
        vbTab,
        recordNo.ToString().PadLeft(5),
        vbTab,
        message,
        vbTab,
        recordStr
      )
    )
  End Sub

  Public Sub WriteExceptionInfo(ByVal ex As Exception)
    While ex IsNot Nothing
      With ex
        Me.WriteLine(
          String.Format("{0} {1} {2}",
          .Message,
          .Source,
          .TargetSite
        ))
      End With
      ' Following InnerException logs the whole chain, outermost exception first, one line for
      ' each.
      ex = ex.InnerException
    End While
  End Sub


End Class
