' Declares one part of a partial preferences form, holding the control fields for its labels,
' color pickers, buttons, check boxes and a tab page; because each is declared WithEvents, any
' method in the class can attach to their events with a Handles clause.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPreferences
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer-generated forms use this container to collect non-control components so they are
    ''' disposed with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' Infragistics color editors, whose selected value is exposed through the Color property.
    ''' </summary>
    Friend WithEvents UltraColorPicker2 As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents UltraColorPicker1 As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents cmdSetZinf As System.Windows.Forms.Button
    Friend WithEvents chkAmpsPreview As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAmpsAudio As System.Windows.Forms.Button
    Friend WithEvents chkSecondTry As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoYear As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoAlbum As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoArtist As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Infragistics tab page, a container for the controls on one tab of an UltraTabControl.
    ''' </summary>
    Friend WithEvents UltraTabPageControl15 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents chkPromptExit As System.Windows.Forms.CheckBox
    Friend WithEvents chkPromptDelete As System.Windows.Forms.CheckBox
    Friend WithEvents chkPromptRemove As System.Windows.Forms.CheckBox
    Friend WithEvents chkPromptAPEtags As System.Windows.Forms.CheckBox
    Friend WithEvents chkPromptid3v2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPromptid3v1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMinTools As System.Windows.Forms.CheckBox

End Class
