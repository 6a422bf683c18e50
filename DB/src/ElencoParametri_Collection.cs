namespace DB
{
using System;
using System.Collections.Generic;

[Serializable()]
public class ElencoParametri_Collection : System.Collections.Generic.List<DB.ElencoParametri>
{
private int _totaleRighePerPaginazione;



public ElencoParametri_Collection()
{
}

/// <summary>
/// Stored apart from the list's Count and never set here, so it stays zero until a caller assigns
/// it.
/// </summary>
public int TotaleRighePerPaginazione
{
get { return _totaleRighePerPaginazione; }
set { _totaleRighePerPaginazione = value; }
}


}
}
