Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports MiteTix.Data
Imports MiteTix.Windows.Forms

''' <summary>
''' Both extenders return False from CanExtend for this type, so the designer does not offer their
''' properties on it.
''' </summary>
<Serializable()> _
Public Class Label : Inherits System.Windows.Forms.Label
  Protected LanguageValue As LanguageTypes = LanguageTypes.English
  Protected AutoHighlightValue As Boolean = True
  Protected CaptionValue As String = ""

''' <summary>
''' Caption, to prevent it from being set accidentally in the designer..
''' This is needed for localization..
''' </summary>
<Browsable(False)> _
Public Property Caption() As String
	Get
		Return CaptionValue
	End Get
	Set(ByVal Value As String)
		' Stored apart from Text. Setting Caption does not change what the label shows.
		CaptionValue = Value
	End Set
End Property
<Description("Indicate whether the control's text is highlighted when focused."), _
DefaultValue(True), _
Category("MiteTix")> _
Public Property AutoHighlight() As Boolean
	Get
		Return AutoHighlightValue
	End Get
	Set(ByVal Value As Boolean)
		AutoHighlightValue = Value
	End Set
End Property

  ''' <summary>
  ''' This property provides the value of the Language setting
  ''' </summary>
  <Description("Language Setting"), _
  DefaultValue(True), _
  Category("MiteTix")> _
  Public Property Language() As LanguageTypes
      Get
          Return LanguageValue
      End Get
      Set(ByVal Value As LanguageTypes)
          LanguageValue = Value
      End Set
  End Property
End Class
