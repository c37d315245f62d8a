' Extends the standard WinForms group box with a control type, a caption and a language setting.
' Each one is only held in a plain backing field, and nothing in this class reads them for drawing
' or behavior.
Imports System.ComponentModel
Imports System.Windows.Forms


<Serializable()> _
Public Class GroupBox
    Inherits System.Windows.Forms.GroupBox

    'Fields

    Protected LanguageValue As LanguageTypes = LanguageTypes.English
    Protected CaptionValue As String = ""
    Protected ControlTypeValue As ControlType


    ''' <summary>
    ''' DefaultValue(0) marks the enum member whose value is zero as the default, so the designer
    ''' writes only other values into form code.
    ''' </summary>
    <Browsable(True), Category("MiteTix"), Description(""), DefaultValue(0)> _
    Public Property ControlType() As ControlType
        Get
            Return ControlTypeValue
        End Get
        Set(ByVal Value As ControlType)
            ControlTypeValue = Value
        End Set
    End Property


    ''' <summary>
    ''' Hidden from the property grid, so the caption can only be set in code.
    ''' </summary>
    <Browsable(False)> _
      Public Property Caption() As String
        Get
            Return CaptionValue
        End Get
        Set(ByVal value As String)
            CaptionValue = value
        End Set
    End Property


    <Category("MiteTix"), DefaultValue(True), Description("Language Setting")> _
    Public Property Language() As LanguageTypes
        Get
            Return LanguageValue
        End Get
        Set(ByVal value As LanguageTypes)
            LanguageValue = value
        End Set
    End Property

End Class
