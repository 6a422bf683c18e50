''' <summary>
''' Holds a set of selection filter values, mostly as Da/A (from/to) pairs plus single values such
''' as Anno, Stato and TipoCliente. Every property simply stores and returns its backing field, with
''' no validation, conversion or cross-check between fields, so the meaning and ordering of the
''' values are left to the code that reads them.
''' </summary>
Public Class FiltroSelezione

    ''' <summary>
    ''' String fields start as Nothing, not as an empty string, so a property read before it is set
    ''' returns Nothing.
    ''' </summary>
    Private strTipoDoc As String
    Private strAnno As String
    Private strSerieDa As String
    Private strSerieA As String
    ''' <summary>
    ''' This is the only non-string field; it starts at 0, and nothing here compares it with the
    ''' length of DaSerie or ASerie.
    ''' </summary>
    Private intSerieMaxLen As Integer
    Private strNumeroDa As String
    Private strNumeroA As String
    Private strContoDa As String
    Private strContoA As String
    ''' <summary>
    ''' Dates stay as raw strings, so no parsing or format check happens here.
    ''' </summary>
    Private strDataDa As String
    Private strDataA As String
    Private strStato As String
    Private strStatoDocEasy As String
    Private strTipoCliente As String

    Property TipoDoc() As String
        Get
            Return strTipoDoc
        End Get
        Set(ByVal Value As String)
            strTipoDoc = Value
        End Set
    End Property

    Property Anno() As String
        Get
            Return strAnno
        End Get
        Set(ByVal Value As String)
            strAnno = Value
        End Set
    End Property

    ''' <summary>
    ''' The Da and A values are stored independently; nothing ensures that the Da value does not
    ''' exceed the A value.
    ''' </summary>
    Property DaSerie() As String
        Get
            Return strSerieDa
        End Get
        Set(ByVal Value As String)
            strSerieDa = Value
        End Set
    End Property

    Property ASerie() As String
        Get
            Return strSerieA
        End Get
        Set(ByVal Value As String)
            strSerieA = Value
        End Set
    End Property

    Property SerieMaxLen() As Integer
        Get
            Return intSerieMaxLen
        End Get
        Set(ByVal Value As Integer)
            intSerieMaxLen = Value
        End Set
    End Property

    Property DaNumero() As String
        Get
            Return strNumeroDa
        End Get
        Set(ByVal Value As String)
            strNumeroDa = Value
        End Set
    End Property

    Property ANumero() As String
        Get
            Return strNumeroA
        End Get
        Set(ByVal Value As String)
            strNumeroA = Value
        End Set
    End Property

    Property DaConto() As String
        Get
            Return strContoDa
        End Get
        Set(ByVal Value As String)
            strContoDa = Value
        End Set
    End Property

    Property AConto() As String
        Get
            Return strContoA
        End Get
        Set(ByVal Value As String)
            strContoA = Value
        End Set
    End Property

    Property DaData() As String
        Get
            Return strDataDa
        End Get
        Set(ByVal Value As String)
            strDataDa = Value
        End Set
    End Property

    Property AData() As String
        Get
            Return strDataA
        End Get
        Set(ByVal Value As String)
            strDataA = Value
        End Set
    End Property

    Property Stato() As String
        Get
            Return strStato
        End Get
        Set(ByVal Value As String)
            strStato = Value
        End Set
    End Property

    ''' <summary>
    ''' This is kept apart from Stato; setting one leaves the other unchanged.
    ''' </summary>
    Property StatoDocEasy() As String
        Get
            Return strStatoDocEasy
        End Get
        Set(ByVal Value As String)
            strStatoDocEasy = Value
        End Set
    End Property

    Property TipoCliente() As String
        Get
            Return strTipoCliente
        End Get
        Set(ByVal Value As String)
            strTipoCliente = Value
        End Set
    End Property

End Class
