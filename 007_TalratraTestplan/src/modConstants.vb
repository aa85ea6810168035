''' <summary>
''' Constants of the Inventor add-in. The common ones (STAMP_NOLAYER, ISONAMES, SETTING_LICENCE_*)
''' are in Talratra.Testplan.Common.modConstants.
''' </summary>
Public Module modConstants

    ''' <summary>
    ''' Stamp colour when the settings hold none.
    ''' </summary>
    Public ReadOnly STAMP_DEFAULT_COLOR As Color = Color.FromArgb(0, 100, 200)

    ''' <summary>
    ''' Key of the local licence file; a placeholder, as in the SolidWorks add-in.
    ''' </summary>
    Public ReadOnly LICKEY As Byte() = New Byte(23) {}

    ''' <summary>
    ''' Browser folder that stamps and stamp definitions are put in.
    ''' </summary>
    Public Const FOLDERNAME As String = "Prüfmaßliste"

End Module
