/*
 * Adds nothing to List of EntityGeneric, so it behaves exactly as that list.
 */
using System.Collections.Generic;

public class EntityGeneric_Collection : List<EntityGeneric>
{
    public EntityGeneric_Collection()
    {
    }
}
