' Part of a Windows Forms form that holds state for files, a culture, window transparency and
' scroll offsets, and that polls a joystick through winmm, which fills a JOYINFO record passed by
' reference.
Imports System.IO
Imports System.Globalization

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MBS_SK
    Inherits System.Windows.Forms.Form

    Private writer As StreamWriter
    Private reader As StreamReader
    Public name1_selekt$

    'Form2

    'form4

    Private lok_tempo#
    Private anlagenr$

    Private listviewdatei$

    Private weiche_umst_joypad As Integer

    Private f_transparenz# = 1

    Private autoscrollx As Integer
    Private autoscrolly As Integer
    'http://pinvoke.net/default.aspx/winmm.joyGetPos
    Private joypos1 As JOYINFO
    Public cAktiveRegion As CultureInfo



    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the class bind to these controls with Handles clauses.
    ''' </summary>
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents stopuhr As System.Windows.Forms.Timer
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button

    ''' <summary>
    ''' winmm returns zero on success; uJoyID selects the joystick, starting at 0.
    ''' </summary>
    Declare Function joyGetPos Lib "winmm.dll" (ByVal uJoyID As Integer, ByRef pji As JOYINFO) As Integer

    ''' <summary>
    ''' winmm's joystick record: three axis positions and the pressed buttons.
    ''' </summary>
    Structure JOYINFO
        ''' <summary>
        ''' VB structures use sequential layout by default, so this field order must match the
        ''' native record, or values land in the wrong fields.
        ''' </summary>
        Public dwXpos As Integer
        Public dwYpos As Integer
        Public dwZpos As Integer
        Public wButtons As Integer
    End Structure
End Class
