Imports System.IO
Imports System.Text
Imports Xunit

''' <summary>
''' Writes a Shift-JIS source file and runs a converter on it as frmMain does: the format check
''' first, then Convert with a log named BrimeNix beside the files.
''' </summary>
Friend Class Conversion

    Public Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("shift_jis")

    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public ReadOnly SrcPath As String = Path.Combine(Dir, "src.csv")
    Public ReadOnly DstPath As String = Path.Combine(Dir, "dst.csv")
    Public Errors As Integer
    Public Output As String()
    Public Log As String

    Public Sub New(ParamArray lines() As String)
        Directory.CreateDirectory(Dir)
        File.WriteAllLines(SrcPath, lines, SJIS)
    End Sub

    Public Function Run(ByVal converter As ICsvConverter) As Conversion
        Assert.True(converter.IsTargetFile(SrcPath))
        Errors = converter.Convert(SrcPath, DstPath, Dir, "BrimeNix")
        Output = File.ReadAllLines(DstPath, SJIS)
        Log = File.ReadAllText(Path.Combine(Dir, "BrimeNix.log"))
        Return Me
    End Function

    ''' <summary>Joins fields the way the new transfer layouts write them, each in double quotes.</summary>
    Public Shared Function Quoted(ByVal fields As IEnumerable(Of String)) As String
        Return """" & String.Join(""",""", fields) & """"
    End Function

    Public Shared Function Zeros(ByVal count As Integer) As IEnumerable(Of String)
        Return Enumerable.Repeat("0", count)
    End Function

End Class
