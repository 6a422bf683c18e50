''' <summary>
''' Numbers from 0 to 8 each dataset table name used by the form.
''' </summary>
Public Enum TabellaInMap
    ModalitaPagamentoFP = 0
    ModalitaPagamento = 1
    Natura = 2
    CausalePagamento = 3
    CondizionePagamento = 4
    TipoCassa = 5
    TipoRitenuta = 6
    TipoDocumento = 7
    Carattere = 8
End Enum
