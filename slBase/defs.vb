''' <summary>
''' Settings kept between runs of the program, in Visual Basic's per-user settings store, one
''' section a settings object.
''' </summary>
Public MustInherit Class cSettings
    ''' <summary>
    ''' Every section, and cDialogOptMgr's per-form sections, is stored under this one application
    ''' key.
    ''' </summary>
    Public Const AppName As String = "Syvoza"
    Private ReadOnly section As String

    Protected Sub New(ByVal section As String)
        Me.section = section
    End Sub

    ''' <summary>
    ''' With key left out, CallerMemberName fills it with the calling member's name, which inside a
    ''' property getter is the property's name. So MailSender is stored under the key "MailSender".
    ''' The default goes through CStr and comes back from GetSetting when the key is absent:
    ''' Read(25) yields "25", which the SMTPPort getter turns back into 25.
    ''' </summary>
    Protected Function Read(ByVal defaultValue As Object, <Runtime.CompilerServices.CallerMemberName> Optional ByVal key As String = "") As String
        Return GetSetting(AppName, section, key, CStr(defaultValue))
    End Function

    ''' <summary>
    ''' The key is filled the same way as in Read, and inside a setter the caller's name is also the
    ''' property's name, so each property's getter and setter always use the same key.
    ''' </summary>
    Protected Sub Write(ByVal value As Object, <Runtime.CompilerServices.CallerMemberName> Optional ByVal key As String = "")
        SaveSetting(AppName, section, key, CStr(value))
    End Sub
End Class

''' <summary>A dialog's remembered values, one section a form.</summary>
Public Class cDialogOptMgr
    ''' <summary>
    ''' The section is "Dialog." followed by the form's Name, so two forms that share a Name also
    ''' share their options.
    ''' </summary>
    Public Function GetOption(ByVal form As Form, ByVal name As String, ByVal defaultValue As String) As String
        Return GetSetting(cSettings.AppName, "Dialog." & form.Name, name, defaultValue)
    End Function

    Public Sub SetOption(ByVal form As Form, ByVal name As String, ByVal value As String)
        SaveSetting(cSettings.AppName, "Dialog." & form.Name, name, value)
    End Sub
End Class

''' <summary>This workstation's mail settings.</summary>
Public Class cPoste
    Inherits cSettings

    Public Sub New()
        ' Every property of this class is read from and written to the section "Poste".
        MyBase.New("Poste")
    End Sub

    Public Property MailSender As String
        Get
            Return Read("")
        End Get
        Set(ByVal value As String)
            Write(value)
        End Set
    End Property
    Public Property MailSenderClearName As String
        Get
            Return Read("")
        End Get
        Set(ByVal value As String)
            Write(value)
        End Set
    End Property
    Public Property SMTPServer As String
        Get
            Return Read("")
        End Get
        Set(ByVal value As String)
            Write(value)
        End Set
    End Property
    Public Property SMTPPort As Integer
        Get
            ' The stored text is turned back into a number with CInt, so text that is not a number
            ' makes the getter throw.
            Return CInt(Read(25))
        End Get
        Set(ByVal value As Integer)
            Write(value)
        End Set
    End Property
    Public Property SMTPUseAuth As Boolean
        Get
            ' CStr(False) stores "False", which CBool turns back into False, so the default and
            ' the value written by the setter both round-trip.
            Return CBool(Read(False))
        End Get
        Set(ByVal value As Boolean)
            Write(value)
        End Set
    End Property
    Public Property SMTPUser As String
        Get
            Return Read("")
        End Get
        Set(ByVal value As String)
            Write(value)
        End Set
    End Property
    Public Property SMTPPass As String
        Get
            Return Read("")
        End Get
        Set(ByVal value As String)
            Write(value)
        End Set
    End Property
    Public Property SMTPUseSSL As Boolean
        Get
            Return CBool(Read(False))
        End Get
        Set(ByVal value As Boolean)
            Write(value)
        End Set
    End Property
End Class

''' <summary>The ticket printer's settings of this workstation.</summary>
Public Class cTicketOptMgr
    Inherits cSettings

    Public Sub New()
        ' Every property of this class is read from and written to the section "Ticket".
        MyBase.New("Ticket")
    End Sub

    Public Property UseUSBPrinter As Boolean
        Get
            Return CBool(Read(False))
        End Get
        Set(ByVal value As Boolean)
            Write(value)
        End Set
    End Property
    Public Property PortName As String
        Get
            Return Read("COM1")
        End Get
        Set(ByVal value As String)
            Write(value)
        End Set
    End Property
    ''' <summary>Serial settings of the COM port, as "9600,N,8,1".</summary>
    Public Property PortConfig As String
        Get
            ' cCOMPortConfig parses this text into the serial port settings.
            Return Read("9600,N,8,1")
        End Get
        Set(ByVal value As String)
            Write(value)
        End Set
    End Property
    ''' <summary>Lines fed before the paper cut.</summary>
    Public Property LineFeed As Integer
        Get
            Return CInt(Read(5))
        End Get
        Set(ByVal value As Integer)
            Write(value)
        End Set
    End Property
    Public Property USBPrinterName As String
        Get
            Return Read("")
        End Get
        Set(ByVal value As String)
            Write(value)
        End Set
    End Property
    Public Property Thermique As Boolean
        Get
            Return CBool(Read(True))
        End Get
        Set(ByVal value As Boolean)
            Write(value)
        End Set
    End Property
    Public Property ForceASCIIPrinter As Boolean
        Get
            Return CBool(Read(False))
        End Get
        Set(ByVal value As Boolean)
            Write(value)
        End Set
    End Property
    ''' <summary>Print the time beside the date in the header.</summary>
    Public Property Heure As Boolean
        Get
            Return CBool(Read(True))
        End Get
        Set(ByVal value As Boolean)
            Write(value)
        End Set
    End Property
    ''' <summary>Invoice labels 1 to 10: 1-5 head the ticket, 6-10 end it.</summary>
    Public Property LblFacture(ByVal i As Integer) As String
        Get
            ' The key is given explicitly because CallerMemberName would give "LblFacture" for
            ' every index. With i = 3 the key is "LblFacture3". The index is not range-checked
            ' here, so any integer makes its own key.
            Return Read("", "LblFacture" & i)
        End Get
        Set(ByVal value As String)
            Write(value, "LblFacture" & i)
        End Set
    End Property
    ''' <summary>Ticket labels 1 to 10: 1-5 head the ticket, 6-10 end it.</summary>
    Public Property LblTicket(ByVal i As Integer) As String
        Get
            ' The key is built the same way as in LblFacture, e.g. "LblTicket7" for i = 7.
            Return Read("", "LblTicket" & i)
        End Get
        Set(ByVal value As String)
            Write(value, "LblTicket" & i)
        End Set
    End Property
    ''' <summary>Payee printed on cheques.</summary>
    Public Property OrdreCheque As String
        Get
            Return Read("")
        End Get
        Set(ByVal value As String)
            Write(value)
        End Set
    End Property
    Public Property VilleCheque As String
        Get
            Return Read("")
        End Get
        Set(ByVal value As String)
            Write(value)
        End Set
    End Property
End Class

''' <summary>
''' The settings objects cache nothing, and every get reads the store again. A second cPoste or
''' cTicketOptMgr would therefore see the same values as these shared ones.
''' </summary>
Public Module defs
    Public ReadOnly MyPoste As New cPoste
    Public ReadOnly gTicketOptMgr As New cTicketOptMgr
    Public ReadOnly gDialogOptMgr As New cDialogOptMgr
End Module

''' <summary>Address-book categories; the combo index is the stored type.</summary>
Public Enum TypeMail As Byte
    Client = 0
    Fournisseur = 1
    Collaborateur = 2
    Comptable = 3
    Autre = 4
    ''' <summary>Its address is a fax number, not an e-mail.</summary>
    Fax = 5
End Enum

''' <summary>
''' Line modes combine by Or, one bit each: EMPHASIZED Or CENTER is 2 + 32 = 34.
''' </summary>
Public NotInheritable Class SyvozaConstants
    ''' <summary>Print style of a ticket line, one bit a style.</summary>
    <Flags>
    Public Enum TicketLineMode
        ''' <summary>
        ''' NORMAL has no bit set, so HasFlag(NORMAL) is true for every value; testing for it means
        ''' comparing the whole value with 0.
        ''' </summary>
        NORMAL = 0
        FONTB = 1
        EMPHASIZED = 2
        DBLHEIGHT = 4
        DBLWIDTH = 8
        UNDERLINE = 16
        CENTER = 32
        RIGHT = 64
    End Enum
End Class
