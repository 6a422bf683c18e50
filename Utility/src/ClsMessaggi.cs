/*
 * Collects the application's fixed Italian user-facing texts and one-letter flag codes as
 * constants, grouped by area: generic errors, category, base table, field validation and
 * confirmation prompts. One helper prefixes a message with the name of its delivery kind. No state
 * is held beyond the constants, so callers read them directly and build longer messages by
 * concatenation.
 */
using System;

namespace Utility {
    public static class ClsMessaggi {
        /// <summary>
        /// Delivery kinds; RestituisciMessaggio writes the member's name, not its numeric value, in
        /// front of the message.
        /// </summary>
        public enum TipoMessaggio {
            Log,
            MessageBox,
            Stringa
        }

        /// <summary>
        /// Ends with a space, so a name appended right after it stays separated; several messages
        /// below also carry a leading or trailing space and join the same way.
        /// </summary>
        public const String BF = "BusinessFile ";
        public const String OK = "OK.";
        public const String ERRORE_GENERICO = "Errore.";
        public const String ERRORE_SALVA_RECORD = "Errore nel salvataggio del record corrente. ";
        public const String ERRORE_IMPOSTAZIONI_GRIGLIA = "Errore nel settaggio delle impostazioni griglia. ";
        public const String ERRORE_SALVA = " Errore nel salvataggio della form. ";
        public const String ERRORE_RECENT_SALVA = "Errore nel salvataggio del recent. ";

        /// <summary>
        /// One-letter yes/no flag values; comparisons against them must use these exact uppercase
        /// letters.
        /// </summary>
        public const String SI = "S";
        public const String NO = "N";

        /// <summary>
        /// One-letter codes for an insert and an edit, kept as short strings like SI and NO.
        /// </summary>
        public const String Inserimento = "I";
        public const String Modifica = "M";


        public const String CATEGORIA_ESISTENTE = "Categoria esistente.";
        public const String CATEGORIA_CORPO_NON_TROVATO = "Errore Categoria: StrutturaProspettive non presente, valorizzare il corpo.";
        public const String CATEGORIA_TESTA_NON_TROVATA = "Errore Categoria: TestataStruttura non presente, valorizzare la testata.";
        public const String CATEGORIA_VALORIZZA_DB_DA_CATEGORIA = "Errore Categoria: Valorizzazione del db da categoria.";
        public const String CATEGORIA_NON_TROVATA = "Errore Categoria: Categoria non trovata";
        public const String CATEGORIA_CODICE_TESTATA_NULLO = "Errore Categoria: Codice TestataProspettiva nullo.";
        public const String CATEGORIA_TESTATA_NON_ELIMINATA = "Errore Categoria: La testataProspettiva non è stata eliminata.";
        public const String CATEGORIA_STRUTTURA_PROSPETTIVE_NULLA = "Errore Categoria: corpo categoria nulla";

        public const String CATEGORIA_VALIDACAMPI = "Errore Categoria: Valida campi categoria. ";
        public const string TABELLABASE_ESISTENTE = "Tabella base esistente. ";
        public const String TABELLABASE_CORPO_NON_TROVATO = "Errore Tabella Base: CampiTabella non presente, valorizzare il corpo. ";
        public const String TABELLABASE_CAMPITABELLA_NULLO = "Errore Tabella Base: E' necessario valorizzare almeno un campo. ";
        public const String TABELLABASE_TESTA_NON_TROVATA = "Errore Tabella Base: Tabella non presente, valorizzare la testata. ";
        public const String TABELLABASE_VALORIZZA_DB_DA_TABELLABASE = "Errore Tabella Base: Valorizzazione del db da tabella base. ";
        public const String TABELLABASE_NON_TROVATA = "Errore Tabella Base: Tabella non trovata. ";
        public const String TABELLABASE_CODICE_TESTATA_NULLO = "Errore Tabella Base: Codice Tabella nullo.";
        public const String TABELLABASE_TESTATA_NON_ELIMINATA = "Errore Tabella Base: La tabella non è stata eliminata. ";

        public const String TABELLABASE_VALIDACAMPI = "Errore Tabella Base: Valida campi tabella base. ";

        public const String ESISTONO_CATEGORIE_ASSOCIATE_ALLA_TABELLABASE = "Errore Tabella Base: Esistono categorie associate alla Tabella base. ";
        public const String NON_ESISTONO_RECORD_TABELLABASE = "Errore Tabella Base: Non esistono record nella Tabella base. ";
        public const String ESISTONO_RECORD_TABELLABASE = "Errore Tabella Base: Esistono record nella Tabella base. ";
        public const String NON_ESISTE_PK = "Errore Tabella Base: Non esiste una chiave primaria valida.";

        public const string CAMPO_TABELLA_ASSOCIATO_CATEGORIA = "Errore Tabella Base: il campo della tabelle non può essere eliminato in quanto associato a categorie. ";
        public const String TABELLABASE_COLONNA_TABELLABASE_NON_ELIMINATA = "Errore Tabella Base: la colonna nelle tabelle di base non è stata eliminata. ";

        public const String DATO_OBBLIGATORIO = "E' obbligatorio inserire un valore.";
        public const String DATO_UNIVOCO = "Il dato inserito deve essere univoco.";
        public const String LUNGHEZZA_MAX_ERRATA = "La lunghezza massima consentita è errata.";
        public const String CHIAVE_DUPLICATA = "Il valore inserito crea una chiave duplicata.";
        public const String TIPO_NON_VALIDO = "Tipo non valido.";

        //Messaggi validazione su DataGridView
        public static String ALFANUMERICO_LENGHT_NOT_NULL = "La lunghezza non può essere nulla in presenza di un Tipo alfanumerico.";
        /// <summary>
        /// Title string; the texts after it are confirmation or warning prompts rather than error
        /// messages.
        /// </summary>
        public const String ATTENZIONE = "ATTENZIONE";
        public const String NUOVA_TABELLA_BASE = "I dati inseriti per la nuova tabella base verranno persi. Sei sicuro di voler continuare? ";
        public const String NUOVA_CATEGORIA = "I dati inseriti per la nuova categoria verranno persi. Sei sicuro di voler continuare? ";
        public const String ELIMINA_CAMPI_SELEZIONATI = "Confermi la cancellazione dei campi selezionati? ";
        public const String EXIT_APPLICAZIONE = "SEI SICURO DI VOLER CHIUDERE L'APPLICAZIONE? ";
        public const String MODIFICA_TABELLA_BASE = "Attenzione ricaricando le tabelle di base andranno perse le modifiche.";
        public const String GRUPPO_NON_ASSOCIATO = "Attenzione il all'utente non è associato alcun gruppo";
        public const String UTENTE_NON_TROVATO = "Attenzione utente non trovato o disabilitato.";

        /// <summary>
        /// Builds the kind's name, a space, then the message: (Log, "OK.") gives "Log OK." and
        /// (MessageBox, ERRORE_GENERICO) gives "MessageBox Errore.". A null message concatenates as
        /// empty, leaving "Log ". The three named cases share one pattern; the default is reached
        /// only by an out-of-range cast value, which is labelled Log.
        /// </summary>
        public static String RestituisciMessaggio(ClsMessaggi.TipoMessaggio tipo, String message) {
            switch (tipo) {
                case TipoMessaggio.MessageBox: return TipoMessaggio.MessageBox + " " + message;
                case TipoMessaggio.Log: return TipoMessaggio.Log + " " + message;
                case TipoMessaggio.Stringa: return TipoMessaggio.Stringa + " " + message;
                default: return TipoMessaggio.Log + " " + message;
            }

        }
    }
}
