Namespace Talratra.Testplan.Common
''' <summary>
''' Validierungsergebnis
''' </summary>
''' <remarks>
''' Enthält die Information, ob die Eingabe valide ist.
''' </remarks>
Public Class ValidatorResult
    ''' <summary>
    ''' The defaults describe a successful validation with result number 0.
    ''' </summary>
    Private mValid As Boolean = True
    Private mResultNumber As Integer = 0

    ''' <summary>
    ''' Standardkonstruktor erzeugt die Validatorinformationen für ein erfolgreiches Validieren
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Konstruktor für fehlerhafte Validierung
    ''' </summary>
    ''' <param name="ResultNumber">Validierungsfehler</param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal ResultNumber As Integer)
        ' Any result number, even 0, marks the result invalid, so callers must test Valid rather
        ' than the number.
        mValid = False
        mResultNumber = ResultNumber
    End Sub

    ''' <summary>
    ''' Validierungsergebnis
    ''' </summary>
    ''' <value>True, wenn die Validierung erfolgreich war</value>
    ''' <returns>True, wenn die Validierung erfolgreich war</returns>
    ''' <remarks>
    ''' </remarks>
    Public ReadOnly Property Valid() As Boolean
        Get
            Return mValid
        End Get
    End Property

    ''' <summary>
    ''' Validierungsfehler
    ''' </summary>
    ''' <value>Fehlerschlüssel aus der Ressourcendatei</value>
    ''' <returns>Fehlerschlüssel aus der Ressourcendatei</returns>
    ''' <remarks>
    ''' </remarks>
    Public ReadOnly Property ValidatorResultNumber() As Integer
        Get
            Return mResultNumber
        End Get
    End Property
End Class
End Namespace
