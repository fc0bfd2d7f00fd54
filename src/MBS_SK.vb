Imports System.IO
Imports System.Globalization

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MBS_SK
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The type characters fix the types: $ is String, % is Integer and # is Double. Arrays
    ''' declared without bounds, such as textl2zute$(), stay Nothing until a ReDim sizes them, so
    ''' indexing them earlier throws.
    ''' </summary>
    Private textl$, textl2zute$()
    ''' <summary>
    ''' A StreamWriter buffers its output. Text reaches the file only on Flush, Close or Dispose,
    ''' and the file stays open until then.
    ''' </summary>
    Private writer As StreamWriter
    ''' <summary>
    ''' The reader keeps its file open until it is closed or disposed, which can block writing the
    ''' same file through the writer.
    ''' </summary>
    Private reader As StreamReader
    ''' <summary>
    ''' These two-dimensional arrays are Nothing until ReDim gives both bounds. ReDim Preserve can
    ''' change only the last dimension, so growing the first one discards the contents.
    ''' </summary>
    Private weichen1$(,), stellung1$(,)
    ''' <summary>
    ''' These arrays are public and can be replaced or resized from outside this form, so code here
    ''' should not cache their bounds across calls.
    ''' </summary>
    Public Alle_schienen1$(,), Alle_schienen_zeit%(,)
    Public name1_selekt$
    Private stopuhr_zeit%

    'Form2

    'form4
    Private fahrnummmer%, gestartete_streckenlok$()
    ''' <summary>
    ''' This array, like gestartete_streckenlok$(), is unsized until a ReDim.
    ''' </summary>
    Private weichen_next%()
    Public text_Author$, Text_email$, text_Version$, Text_plugin_name$, Text_forum$


    Public versionsnummer$

    Private lok_tempo#
    Private anlagenr$

    Private listviewdatei$, listviewdatei2$
    Private posix%, posiy%

    Private weiche_umst_joypad As Integer

    Private f_transparenz#

    Private autoscrollx As Integer
    Private autoscrolly As Integer
    'http://pinvoke.net/default.aspx/winmm.joyGetPos
    Private joypos1 As JOYINFO
    ''' <summary>
    ''' Number text parses differently per culture. For example, "1,5" reads as 1.5 under de-DE but
    ''' as 15 under en-US, so values written under one culture must be read back with the same one.
    ''' </summary>
    Public cAktiveRegion As CultureInfo


    ''' <summary>
    ''' With no As clause this property is typed Object, so readers must convert its value.
    ''' </summary>
    Public Property LayoutKind
    Private tastaturlok_tempo#
    Public msgb_df%

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    ''' <summary>
    ''' A Windows Forms timer is not precise, with a resolution of roughly 55 ms, and ticks are
    ''' delayed while the UI thread is busy. Counting ticks therefore gives only an approximate
    ''' elapsed time.
    ''' </summary>
    Friend WithEvents stopuhr As System.Windows.Forms.Timer
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button

    ''' <summary>
    ''' joyGetPos fills the JOYINFO passed ByRef, so that structure must match the native winmm
    ''' layout field for field. The return value is 0 only on success; any other value, for example
    ''' when no joystick is attached at that ID, leaves the structure's contents meaningless, so
    ''' positions should be read only after a zero return. Joystick IDs start at 0.
    ''' </summary>
    Declare Function joyGetPos Lib "winmm.dll" (ByVal uJoyID As Integer, ByRef pji As JOYINFO) As Integer
End Class
