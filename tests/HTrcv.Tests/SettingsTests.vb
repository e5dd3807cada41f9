Imports System.IO

''' <summary>fncReadHandyIni, which Load uses to go on or end with its message.</summary>
Public Class SettingsTests

    Private Shared Function ReadIni(userDir As String) As Integer
        ' The user-directory global is shared state, so each call replaces the folder the previous
        ' call read from.
        gstrUserDir = "\" & userDir
        ' fncReadHandyIni is a private instance method, so it is reached through reflection on a
        ' new form.
        Return CInt(GetType(frmMT0601).GetMethod("fncReadHandyIni", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                    .Invoke(New frmMT0601(), Nothing))
    End Function

    <Fact>
    Public Sub ReadHandyIni_SumsTheWidthsOrTellsWhatIsWrong()
        Assert.Equal(59, ReadIni(""))
        ' A folder this test never writes must give -1.
        Assert.Equal(-1, ReadIni("none"))
        ProgramRun.WriteUserIni("badxml")
        ' Appending "<" makes Handy_B.xml malformed, which must give -2.
        File.AppendAllText(ProgramRun.AppDir & "/badxml/INI/Handy_B.xml", "<")
        Assert.Equal(-2, ReadIni("badxml"))
        ' A non-numeric width must give -3.
        ProgramRun.WriteUserIni("badwidth", "Xml桁数_JAN", "x")
        Assert.Equal(-3, ReadIni("badwidth"))
        ProgramRun.WriteUserIni("widths", "Xml桁数_JAN", "8", "Xml桁数_数量", "10")
        Assert.Equal(59, ReadIni("widths"))
    End Sub

End Class
