Partial Public Class GestioneFormule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' GFCovo passes Covo straight through. The getter returns it, and the setter stores any
    ''' Integer, including zero or negative, with no check and no event raised. Callers must supply
    ''' a value the rest of the form can use.
    ''' </summary>
    Public Property GFCovo() As Integer
        Get
            Return Covo
        End Get
        Set(ByVal Value As Integer)
            Covo = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter only stores the flag; no other code runs when it changes. A caller setting it
    ''' from outside must keep it consistent with what the editor currently shows.
    ''' </summary>
    Public Property p_NuovaVoceFlag() As Boolean
        Get
            Return nuovaVoceFlag
        End Get
        Set(ByVal value As Boolean)
            nuovaVoceFlag = value
        End Set
    End Property

    ''' <summary>
    ''' p_textReady and p_textLoaded are independent flags. Nothing in these properties ties them
    ''' together, so one can be True while the other is False.
    ''' </summary>
    Public Property p_textReady() As Boolean
        Get
            Return textReady
        End Get
        Set(ByVal value As Boolean)
            textReady = value
        End Set
    End Property

    Public Property p_textLoaded() As Boolean
        Get
            Return textLoaded
        End Get
        Set(ByVal value As Boolean)
            textLoaded = value
        End Set
    End Property

End Class
