''' <summary>
''' Lists five table kinds, from orders to linked invoices, as symbolic names.
''' </summary>
Public Enum NomiTabelle
    Ordini
    Contratti
    Convenzioni
    Ricezione
    FattureCollegate
End Enum
