''' <summary>
''' Reads a tab-separated language table from the text file named by LangFile. CountLanguages
''' returns the first line split at tabs. SetLanguage loads every line and records which column to
''' use, and returns the line count. It must run before GetV, which scans the rows for a matching
''' code and returns that row's chosen column, or "?" when no row matches.
''' </summary>
Public Class DLang
    Private mvarLangFile As String
    Private mvarLangOff As Short
    Private LangLines() As String
    Public Property LangFile() As String
        Get
            LangFile = mvarLangFile
        End Get
        Set(ByVal Value As String)
            mvarLangFile = Value
        End Set
    End Property
    Public Function CountLanguages() As String()
        Dim LngRow As String
        Dim aFile As System.IO.StreamReader
        aFile = My.Computer.FileSystem.OpenTextFileReader(mvarLangFile)
        LngRow = aFile.ReadLine
        aFile.Close()
        CountLanguages = LngRow.Split(vbTab)
    End Function
    Public Function SetLanguage(ByVal LangOff As Short) As Long
        Dim LngRow As String
        Dim aFile As System.IO.StreamReader
        aFile = My.Computer.FileSystem.OpenTextFileReader(mvarLangFile)
        LngRow = aFile.ReadToEnd()
        aFile.Close()
        LangLines = LngRow.Split(vbCrLf)
        mvarLangOff = LangOff
        SetLanguage = LangLines.Count
    End Function
    Public Function GetV(ByVal myCode As String) As String
        Dim LngRow() As String
        For Each Row As String In LangLines
            LngRow = Row.Split(vbTab)
            ' The code column is trimmed before comparing, so surrounding whitespace or stray
            ' line-break characters still match, and the first matching row wins.
            If LngRow(0).Trim = myCode Then
                Return LngRow(mvarLangOff)
            End If
        Next
        Return "?"
    End Function
End Class
