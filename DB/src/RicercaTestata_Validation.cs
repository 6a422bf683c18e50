/*
 * Declares the RicercaTestata_Validation class, which has no members.
 */
namespace DB{
    
    
    public class RicercaTestata_Validation
    {

    }
}
