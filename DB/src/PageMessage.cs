/// <summary>
/// Holds one settable flag, ShowIndietro, whose starting value the constructor requires.
/// </summary>
public class PageMessage
{
       public PageMessage(bool showIndietro)
        {
            this.ShowIndietro = showIndietro;
      }

       public bool ShowIndietro { get; set; }
}
