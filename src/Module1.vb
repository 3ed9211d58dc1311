''' <summary>
''' Values shared by Form1, Form2 and Form3: the file markers, the current settings and their
''' defaults, the file names and the texts handed between the forms.
''' </summary>
Module Module1
    ' Marker lines of the settings file (.orz), the flag file and the data file (.rpr). fileCheck2
    ' ends the footer and each record of a data file.
    Public filecheck As String = "RealPeach"
    Public fileCheck2 As String = "RealPeachRecord"

    ' The perl path line, HTML header and HTML footer now in use, and their defaults.
    Public Pass As String
    Public Header As String
    Public Footer As String
    Public initialPass As String = "#!/usr/bin/perl"
    Public initialHeader As String = "<html><head><title>RealPeach</title></head><body>"
    Public initialFooter As String = "</body></html>"

    ' True while .rpr files are associated with the program.
    Public rpr As Boolean

    ' The settings file and the association flag file beside the executable.
    Public fileName As String = GetAppPath() + "\set.orz"
    Public rprFileName As String = GetAppPath() + "\rpr.dat"

    ' The names the data file dialogs and the Perl export dialog start with.
    Public dataName As String = "RealPeach.rpr"
    Public CGIName As String = "RealPeach.cgi"

    Public DAP As String = """"

    ' Form2 edits the header when useTextArea is True, else the footer, and sets doneTextArea when
    ' the edit is kept.
    Public useTextArea As Boolean
    Public doneTextArea As Boolean

    ' The HTML list that Form3 shows.
    Public HTMLTEXT As String

    Public Function GetAppPath() As String
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function
End Module
