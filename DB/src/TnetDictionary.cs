/// <summary>
/// Named subclasses of Dictionary with no members of their own, keyed by Guid and holding decimal,
/// string and Guid values respectively.
/// </summary>
public class dicGuidDecimal : System.Collections.Generic.Dictionary<System.Guid, decimal>
{
}

public class dicGuidString : System.Collections.Generic.Dictionary<System.Guid, string>
{
}

public class dicGuidGuid : System.Collections.Generic.Dictionary<System.Guid, System.Guid>
{
}
