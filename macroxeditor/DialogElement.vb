' Holds the settings for one input field of a dialog: its name, caption, default value and kind,
' plus options such as a value list, a file filter and three-state or editable flags.
Imports System.ComponentModel
Imports Newtonsoft.Json

Public Class DialogElement
    Public Name As String
    Public Caption As String
    Public DefaultValue As Object
    Public ElementType As enumELementType
    Public ValueText As String
    Public ThreeState As Boolean = False
    Public ValueList As ArrayList
    Public Filter As String
    Public isEditable As Boolean
    Public Enum enumELementType
        Text
        Number
        CheckBox
        isOptional
        Folder
        Files
        FileSave
        NR 'Sound-Frequency
        Res 'Screeen-Resolution
        Combo
        URL
        TextArea
        Audio
        WinList
    End Enum

End Class
