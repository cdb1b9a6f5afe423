Imports DevExpress.LookAndFeel
Imports QUAVELOR.TaskPilotPlugin

''' <summary>
''' The application's look-and-feel and the announcement of changed options. Every window and
''' plug-in takes its style from CurrentLookAndFeel and follows LookAndFeelChanged; the options
''' dialog (ApplicationOptions) is shown from here and announces its saved values through
''' UpdateOptions.
''' </summary>
Public Class OptionsManager

    Private Shared _CurrentLookAndFeel As TaskLookAndFeel

    ''' <summary>
    ''' Raised with the new style when the user picks one in the options (also as a preview, and
    ''' again with the old one when the dialog is cancelled).
    ''' </summary>
    Public Shared Event LookAndFeelChanged(ByVal lookAndFeel As TaskLookAndFeel)
    ''' <summary>
    ''' Raised after the options dialog has written its values to the settings and to Options.
    ''' </summary>
    Public Shared Event OptionsChanged()

#Region " Look and feel "

    ''' <summary>
    ''' The style in use; at first the one stored as LOOK_AND_FEEL (an index of eLookAndFeel, which
    ''' ApplicationOptions writes), Caramel when none is stored. LookandFeel holds the
    ''' DevExpress LookAndFeelStyle, which the windows cast it to.
    ''' </summary>
    Public Shared ReadOnly Property CurrentLookAndFeel() As TaskLookAndFeel
        Get
            If _CurrentLookAndFeel Is Nothing Then
                Dim stored As Integer = CInt([Global].applicationSettings.DefaultItem("LOOK_AND_FEEL", 0))
                _CurrentLookAndFeel = CreateLookAndFeel(CType(stored, eLookAndFeel))
                ApplyDefaultLookAndFeel(_CurrentLookAndFeel)
            End If
            Return _CurrentLookAndFeel
        End Get
    End Property

    ''' <summary>
    ''' Makes the chosen style the current one and announces it. The style is not stored here:
    ''' ApplicationOptions stores LOOK_AND_FEEL when its values are applied, so a preview that is
    ''' cancelled leaves the stored style as it was.
    ''' </summary>
    Public Shared Sub LookAndFeelChangedHandler(ByVal style As eLookAndFeel)
        _CurrentLookAndFeel = CreateLookAndFeel(style)
        ApplyDefaultLookAndFeel(_CurrentLookAndFeel)
        RaiseEvent LookAndFeelChanged(_CurrentLookAndFeel)
    End Sub

    ''' <summary>
    ''' The seven skins draw with the Skin style and their own skin name; the other four are
    ''' styles of their own. PaintStyleName names the matching paint style of the bars, tabs and
    ''' grids ("Skin", "OfficeXP", "Office2000", "WindowsXP", "Office2003"). An index out of the
    ''' list gives Caramel.
    ''' </summary>
    Private Shared Function CreateLookAndFeel(ByVal style As eLookAndFeel) As TaskLookAndFeel
        Dim laf As New TaskLookAndFeel
        laf.UseDefaultLookAndFeel = False
        laf.UseWindowsXPTheme = False
        laf.LookandFeel = LookAndFeelStyle.Skin
        laf.PaintStyleName = "Skin"

        Select Case style
            Case eLookAndFeel.AsphaltWorld
                laf.SkinName = "The Asphalt World"
            Case eLookAndFeel.LiquidSky
                laf.SkinName = "Liquid Sky"
            Case eLookAndFeel.Coffee
                laf.SkinName = "Coffee"
            Case eLookAndFeel.Stardust
                laf.SkinName = "Stardust"
            Case eLookAndFeel.GlassOceans
                laf.SkinName = "Glass Oceans"
            Case eLookAndFeel.MoneyTwins
                laf.SkinName = "Money Twins"
            Case eLookAndFeel.OfficeXP
                laf.LookandFeel = LookAndFeelStyle.Flat
                laf.PaintStyleName = "OfficeXP"
            Case eLookAndFeel.Office2000
                laf.LookandFeel = LookAndFeelStyle.Office2000
                laf.PaintStyleName = "Office2000"
            Case eLookAndFeel.WindowsXP
                laf.LookandFeel = LookAndFeelStyle.WindowsXP
                laf.UseWindowsXPTheme = True
                laf.PaintStyleName = "WindowsXP"
            Case eLookAndFeel.Office2003
                laf.LookandFeel = LookAndFeelStyle.Office2003
                laf.PaintStyleName = "Office2003"
            Case Else
                laf.SkinName = "Caramel"
        End Select

        Return laf
    End Function

    ''' <summary>
    ''' Controls that follow the default look-and-feel (UseDefaultLookAndFeel) take the style too.
    ''' </summary>
    Private Shared Sub ApplyDefaultLookAndFeel(ByVal laf As TaskLookAndFeel)
        UserLookAndFeel.Default.SetStyle(CType(laf.LookandFeel, LookAndFeelStyle), laf.UseWindowsXPTheme, False, laf.SkinName)
    End Sub

#End Region

#Region " Options "

    ''' <summary>
    ''' Shows the options dialog over the owner; it applies and stores its values itself.
    ''' </summary>
    Public Shared Sub ShowOptions(ByVal owner As IWin32Window)
        Dim frm As New ApplicationOptions
        Try
            frm.ShowDialog(owner)
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Called by ApplicationOptions once the settings and Options hold the new values.
    ''' </summary>
    Public Shared Sub UpdateOptions()
        RaiseEvent OptionsChanged()
    End Sub

#End Region

End Class
