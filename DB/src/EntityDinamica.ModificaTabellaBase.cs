/*
 * Deletes or restructures the physical SQL tables behind "base" table definitions, keeping the
 * metadata records (Tabelle, CampiTabella, rights, links, StrutturaProspettive) in step with them.
 * EliminaTabellaBase runs a chain of precondition checks, then queues every metadata delete plus a
 * DROP TABLE into one TnetSqlCommandCollection executed by ExecuteTransaction. ModificaTabellaBase
 * compares the submitted field list with the stored one, queues field updates, inserts and
 * deletes, then rebuilds the table: it creates a copy under a suffixed name, copies matched
 * columns, drops the old table, moves the primary key and renames the copy.
 * EliminaCampoTabellaBase instead drops one column immediately and deletes its field record only
 * after that. Public methods report failure through a bool or string and an error message rather
 * than by throwing.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Utility;

namespace DB
{
  public static partial class EntityDinamica
  {
    /// <summary>
    /// Returns true only when every check passes and the transaction call does not throw. The
    /// checks run in this order, each with its own fixed message: the physical table exists (looked
    /// up by Descrizione), Codice is not null, the table has no rows or bForzaEliminazione is set,
    /// and no category is associated. bForzaEliminazione bypasses only the row-count check; the
    /// category check still applies.
    /// </summary>
    public static bool EliminaTabellaBase(bool bForzaEliminazione, Tabelle recordTabella, List<CampiTabella> lstCampiTabella, List<DirittiDitta> lstDirittiDitta, List<DirittiGruppi> lstDirittiGruppi, out string errore)
    {
      bool bRes = true;
      errore = string.Empty;
      try
      {
        if (EntityUtility.EsistenzaTabella(recordTabella.Descrizione))
        {
          if (recordTabella.Codice.HasValue)
          {
            if (EntityDinamica.GetNumeroRecordTabellaDinamica(ClsStrutture.Prefisso.Prefisso_Base,
              recordTabella.Descrizione) == 0 || bForzaEliminazione)
            {
              if (EntityDinamica.GetCategorieAssociateAllaTabellaBase(recordTabella.Codice) == string.Empty)
              {
                // Commands are queued in a deliberate order: field links, table links, group and
                // company rights, the DROP TABLE, the field records and finally the table record.
                // All of them run together in the ExecuteTransaction call.
                var tnetSqlCommandCollection = new TnetSqlCommandCollection();

                SqlCommand sqlCommand = BUS_LinkCampiTabBaseCampiGestionale.GetDeleteCommand(recordTabella.Codice.Value);
                tnetSqlCommandCollection.AddCommand(sqlCommand);

                sqlCommand = BUS_LinkTabBaseTabGestionale.GetDeleteCommand(recordTabella.Codice);
                tnetSqlCommandCollection.AddCommand(sqlCommand);

                foreach (var item in lstDirittiGruppi)
                {
                  sqlCommand = item.GetDeleteCommand();
                  tnetSqlCommandCollection.AddCommand(sqlCommand);
                }
                foreach (var item in lstDirittiDitta)
                {
                  sqlCommand = item.GetDeleteCommand();
                  tnetSqlCommandCollection.AddCommand(sqlCommand);
                }

                // GetDropCommand reads the table record through Tabelle.GetByPk while the command
                // is being built. That record is still found because the queued delete of
                // recordTabella has not run yet.
                sqlCommand = EntityDinamica.DropTabDinamica(recordTabella.Codice.Value, ClsStrutture.Prefisso.Prefisso_Base);
                tnetSqlCommandCollection.AddCommand(sqlCommand);

                foreach (var item in lstCampiTabella)
                {
                  sqlCommand = item.GetDeleteCommand();
                  tnetSqlCommandCollection.AddCommand(sqlCommand);
                }
                sqlCommand = recordTabella.GetDeleteCommand();
                tnetSqlCommandCollection.AddCommand(sqlCommand);

                TnetSql.ExecuteTransaction(tnetSqlCommandCollection);
              }
              else
              {
                bRes = false;
                errore = "Errore Tabella Base: Esistono categorie associate alla Tabella base. ";
              }
            }
            else
            {
              bRes = false;
              errore = "Errore Tabella Base: Esistono record nella Tabella base. ";
            }
          }
          else
          {
            bRes = false;
            errore = "Errore Tabella Base: Codice Tabella nullo.";
          }
        }
        else
        {
          bRes = false;
          errore = "Errore Tabella Base: Tabella non trovata. ";
        }
      }
      catch (Exception ex)
      {
        bRes = false;
        errore = ex.Message;
      }
      return bRes;
    }

    private static SqlCommand DropTabDinamica(int iCodice, ClsStrutture.Prefisso prefisso)
    {
        return GetDropCommand(iCodice, prefisso);
    }

    /// <summary>
    /// Unlike the queued commands, this executes at once and returns TnetSql.ExecuteNonQuery's
    /// result. EliminaCampoTabellaBase treats -1 as success.
    /// </summary>
    private static int DropColonnaTabDinamica(int? CodiceTabella, int? CodiceCampo, ClsStrutture.Prefisso prefisso)
    {
      return TnetSql.ExecuteNonQuery(GetDropColonnaCommand(CodiceTabella, CodiceCampo, prefisso));
        
    }

    /// <summary>
    /// The table name is the prefix enum's name concatenated with the Descrizione of the matching
    /// metadata record: TestataProspettiva for Prefisso_Prospettiva, Tabelle for Prefisso_Base. If
    /// the record is missing or the prefix is neither of these, the command comes back with empty
    /// CommandText.
    /// </summary>
    private static SqlCommand GetDropCommand(int iCodice, ClsStrutture.Prefisso prefisso)
    {
      SqlCommand sqlCommand = new SqlCommand();
      if (prefisso == ClsStrutture.Prefisso.Prefisso_Prospettiva)
      {
        var recordTabellaDinamica = TestataProspettiva.GetByPk(iCodice);
        if (recordTabellaDinamica != null)
        {
          sqlCommand.CommandText = " DROP TABLE [" + QuotaNome(prefisso + recordTabellaDinamica.Descrizione) + "]";
        }
      }
      if (prefisso == ClsStrutture.Prefisso.Prefisso_Base)
      {
        var recordTabellaDinamica = Tabelle.GetByPk(iCodice);
        if (recordTabellaDinamica != null)
        {
          sqlCommand.CommandText = " DROP TABLE [" + QuotaNome(prefisso + recordTabellaDinamica.Descrizione) + "]";
        }
      }
      return sqlCommand;
    }

    /// <summary>
    /// Requires both the Tabelle record and the CampiTabella record; otherwise an empty command is
    /// returned. The table is always resolved through Tabelle, whatever prefix is passed.
    /// </summary>
    private static SqlCommand GetDropColonnaCommand(int? CodiceTabella, int? CodiceCampo, ClsStrutture.Prefisso prefisso)
    {
      SqlCommand sqlCommand = new SqlCommand();
      var recordTabellaDinamica = Tabelle.GetByPk(CodiceTabella);
      var recordCampo = CampiTabella.GetByPk(CodiceTabella, CodiceCampo);
      if (recordTabellaDinamica != null && recordCampo != null)
      {
        sqlCommand.CommandText = " ALTER TABLE [" + QuotaNome(prefisso + recordTabellaDinamica.Descrizione) + "] DROP COLUMN [" + QuotaNome(recordCampo.Nome) + "]";
      }
      return sqlCommand;
    }

    public static bool ModificaTabellaBase(Tabelle recordTabella, List<CampiTabella> lstCampiTabella, List<DirittiGruppi> lstDirittiGruppi, List<DirittiDitta> lstDirittiDitta, out string errore)
    {
      errore = string.Empty;
      bool bRes = true;
      var tnetSqlCommandCollection = new TnetSqlCommandCollection();

      try
      {
        // `tabella` holds the stored record as it was before this update. Its Descrizione is the
        // current physical name, used as the copy source and the table to drop.
        // recordTabella.Descrizione gives the final name, so a changed Descrizione is handled by
        // copying from the old name into the new one.
        var tabella = Tabelle.GetByPk(recordTabella.Codice);
        SqlCommand sqlCommand;
        sqlCommand = recordTabella.GetUpdateCommand();
        tnetSqlCommandCollection.AddCommand(sqlCommand);

        var lstCampiOriginali = CampiTabella.GetByCodice(recordTabella.Codice);
        var stringaCampiOriginali = string.Empty;
        var stringaCampiNuovi = string.Empty;
        var OldCampiupdate = string.Empty;
        var ChiavePrimaria = string.Empty;
        var lstCampiAggiornati = new List<CampiTabella>();
        var lstLunghezzaCampiAggiornati = new List<CampiTabella>();
        var lstCampiDaInserire = new List<CampiTabella>();
        foreach (var item in lstCampiTabella)
        {
          bool bControllo = false;
          bool bControlloUpdate = false;
          foreach (var campiTabella in lstCampiOriginali)
          {

            // A submitted field matches a stored one only when its CodCampo is non-null and
            // non-zero and both CodCampo and CodTabella are equal. Each match appends the new name
            // and the original name at the same position in the two column lists. For example,
            // "Cliente" renamed to "Nominativo" adds "[Nominativo] ," and "[Cliente] ,", so
            // INSERT…SELECT maps the old column onto the renamed one.
            if (item.CodCampo.HasValue && item.CodCampo != 0 && campiTabella.CodCampo == item.CodCampo
              && campiTabella.CodTabella == item.CodTabella)
            {
              bControlloUpdate = true;
              if (campiTabella.Metadato != item.Metadato)
              {
                bControllo = true;
              }
              stringaCampiNuovi = stringaCampiNuovi + "[" + QuotaNome(item.Nome) + "] ,";
              stringaCampiOriginali = stringaCampiOriginali + "[" + QuotaNome(campiTabella.Nome) + "] ,";
              lstCampiAggiornati.Add(campiTabella);
              lstLunghezzaCampiAggiornati.Add(item);

            }
          }
          if (bControlloUpdate)
          {
            sqlCommand = item.GetUpdateCommand();
            tnetSqlCommandCollection.AddCommand(sqlCommand);
            // For text fields ("A"), the new length is written into every StrutturaProspettive row
            // that references the field. A null Lunghezza throws here and is caught below, so the
            // method returns false.
            if (item.Tipo == "A")
            {
              var strutturaProspettive = StrutturaProspettive.GetByCodiceTabellaCodiceCampo(item.CodTabella, item.CodCampo);
              if (strutturaProspettive != null)
              {
                for (int i = 0; i < strutturaProspettive.Count; i++)
                {
                  strutturaProspettive[i].Lunghezza = (short)(item.Lunghezza.Value);
                  sqlCommand = strutturaProspettive[i].GetUpdateCommand();
                  tnetSqlCommandCollection.AddCommand(sqlCommand);
                }
              }
            }
            // A changed Metadato is propagated in the same way to every StrutturaProspettive row
            // that references the field.
            if (bControllo)
            {
              var strutturaProspettive = StrutturaProspettive.GetByCodiceTabellaCodiceCampo(item.CodTabella, item.CodCampo);
              if (strutturaProspettive != null)
              {
                for (int i = 0; i < strutturaProspettive.Count; i++)
                {
                  strutturaProspettive[i].Metadato = item.Metadato;
                  sqlCommand = strutturaProspettive[i].GetUpdateCommand();
                  tnetSqlCommandCollection.AddCommand(sqlCommand);
                }
              }
            }
          }
          else
          {
            // Unmatched fields are inserted only when CodCampo is 0. An unmatched field with a
            // null or non-zero code is neither inserted nor updated.
            if (item.CodCampo == 0)
            {
              lstCampiDaInserire.Add(item);
            }
          }
        }
        // The first new field gets GetMaxIdCampo + 1, or 1 when CodTabella is not positive; later
        // ones increment locally. For example, a stored maximum of 7 yields 8, 9, 10. The maximum
        // is read before any queued insert runs.
        int codCampo = -1;
        foreach (var item in lstCampiDaInserire)
        {
          if (codCampo == -1)
          {
            if (item.CodTabella > 0)
            {
              codCampo = CampiTabella.GetMaxIdCampo(item.CodTabella) + 1;
            }
            else
            {
              codCampo = 1;
            }
          }
          else
          {
            codCampo++;
          }
          item.CodCampo = codCampo;
          sqlCommand = item.GetInsertCommand();
          tnetSqlCommandCollection.AddCommand(sqlCommand);
        }
                
        // A stored field with no submitted field sharing both CodCampo and CodTabella is queued
        // for deletion. Its column is absent from the copy lists, so its data is not carried into
        // the new table.
        foreach (var campiOriginali in lstCampiOriginali)
        {
          var bControllo = true;
          foreach (var campiNuovi in lstCampiTabella)
          {
            if (campiOriginali.CodCampo == campiNuovi.CodCampo && campiOriginali.CodTabella == campiNuovi.CodTabella)
            {
              bControllo = false;
            }
          }
          if (bControllo)
          {
            sqlCommand = campiOriginali.GetDeleteCommand();
            tnetSqlCommandCollection.AddCommand(sqlCommand);
            OldCampiupdate = OldCampiupdate + "[" + QuotaNome(campiOriginali.Nome) + "] , ";
          }
        }

        // Builds the key column list from fields flagged "S" in submitted order, e.g.
        // "[Anno],[Numero]".
        foreach (var item in lstCampiTabella)
        {
          if (item.ChiavePrimaria.Equals("S"))
          {
            if (ChiavePrimaria.Equals(string.Empty))
            {
              ChiavePrimaria = "[" + QuotaNome(item.Nome) + "]";
            }
            else
            {
              ChiavePrimaria = ChiavePrimaria + ",[" + QuotaNome(item.Nome) + "]";
            }
          }
        }

        // TrimEnd strips only commas, so "[A] ,[B] ," becomes "[A] ,[B] ". The leftover space is
        // harmless in SQL.
        if (stringaCampiOriginali.Trim().EndsWith(","))
        {
          stringaCampiOriginali = stringaCampiOriginali.TrimEnd(new char[] { ',' });
        }
        if (stringaCampiNuovi.Trim().EndsWith(","))
        {
          stringaCampiNuovi = stringaCampiNuovi.TrimEnd(new char[] { ',' });
        }
        if (OldCampiupdate.Trim().EndsWith(","))
        {
          OldCampiupdate = OldCampiupdate.TrimEnd(new char[] { ',' });
        }

        // Descrizione is temporarily suffixed so that CreaScriptNuovaTabellaBase creates the new
        // structure under the temporary name. It is restored immediately afterwards, so the later
        // commands and the caller see the real name.
        var nomeTabella = recordTabella.Descrizione;
        recordTabella.Descrizione = recordTabella.Descrizione + "_Tempkkk";
        
        var sqlCommand1 = CreaScriptNuovaTabellaBase(recordTabella, lstCampiTabella);
        tnetSqlCommandCollection.AddCommand(sqlCommand1);

        recordTabella.Descrizione = nomeTabella;
       
        // Copies data positionally from the matched original columns into their new counterparts.
        // New fields receive their defaults or NULL.
        var sqlCommand2 = new SqlCommand("INSERT INTO [" + QuotaNome(ClsStrutture.Prefisso.Prefisso_Base + recordTabella.Descrizione + "_Tempkkk") + "] ("
          + stringaCampiNuovi + ") SELECT " + stringaCampiOriginali + " FROM [" + QuotaNome(ClsStrutture.Prefisso.Prefisso_Base + tabella.Descrizione) + "]");
        tnetSqlCommandCollection.AddCommand(sqlCommand2);

        // The old table must be dropped before the rename so that its name is free.
        var sqlCommand3 = new SqlCommand("DROP TABLE [" + QuotaNome(ClsStrutture.Prefisso.Prefisso_Base + tabella.Descrizione) + "] ");
        tnetSqlCommandCollection.AddCommand(sqlCommand3);

        // Drops the key constraint named PK_ plus the temporary table name. This lets
        // InserisciChiavePrimaria recreate the key after the rename under a name derived from the
        // final table name.
        var sqlCommand4 = new SqlCommand(CancellaChiavePrimaria(ClsStrutture.Prefisso.Prefisso_Base + recordTabella.Descrizione + "_Tempkkk"));
        tnetSqlCommandCollection.AddCommand(sqlCommand4);

        // @objname is schema-qualified and bracketed, while @newname is the bare final name.
        var sqlCommand5 = new SqlCommand("EXECUTE sp_rename @objname, @newname, 'OBJECT'");
        sqlCommand5.Parameters.AddWithValue("@objname", "dbo.[" + QuotaNome(ClsStrutture.Prefisso.Prefisso_Base + recordTabella.Descrizione + "_Tempkkk") + "]");
        sqlCommand5.Parameters.AddWithValue("@newname", ClsStrutture.Prefisso.Prefisso_Base + recordTabella.Descrizione);
        tnetSqlCommandCollection.AddCommand(sqlCommand5);

        // InserisciChiavePrimaria may also set errore; a later exception overwrites it.
        var sqlCommand6 = new SqlCommand(InserisciChiavePrimaria(ClsStrutture.Prefisso.Prefisso_Base + recordTabella.Descrizione, ChiavePrimaria, out errore));
        tnetSqlCommandCollection.AddCommand(sqlCommand6);

        TnetSql.ExecuteTransaction(tnetSqlCommandCollection);
      }
      catch (Exception ex)
      {
        // When the inner exception is a SqlException with number 8152, the message is replaced by
        // one about a field length shorter than existing values. The nested try swallows the
        // failure that occurs when the inner exception is null or of another type.
        bRes = false;
        errore = ex.Message;
        try
        {
          if (((SqlException)ex.InnerException).Number == 8152)
          {
            errore = "Attenzione errore nella modifica della tabella di base. Si è tentato di inserire la lunghezza di un campo minore di alcuni valori già esistenti";
          }
        }
        catch (Exception) { }
      }

      return bRes;
    }

    private static string CancellaChiavePrimaria(string nomeTabella)
    {
      return "ALTER TABLE [dbo].[" + QuotaNome(nomeTabella) + "] DROP CONSTRAINT [PK_" + QuotaNome(nomeTabella) + "]";
    }

    /// <summary>
    /// Only non-key fields ("N") with a non-empty ValDefault get a DEFAULT clause, formatted by the
    /// Tipo resolved from the field's type letter. Every other case returns an empty string.
    /// </summary>
    private static string CostruisciDefault(CampiTabella item)
    {
      var valoreDefault = string.Empty;

      Tipo tipo = Tipo.GetTipoGenericByLettera(item.Tipo);

      if (item.ChiavePrimaria.Equals("N") && item.ValDefault != null && !item.ValDefault.Equals(string.Empty))
      {
        valoreDefault = " DEFAULT " + tipo.GetFormatoParametroByOperatore(item.ValDefault);
      }       
      return valoreDefault;
    }

    /// <summary>
    /// Returns "OK." on success, otherwise an error text. The column drop runs immediately and
    /// outside any transaction, and the field record is deleted only after the drop returns -1.
    /// </summary>
    public static string EliminaCampoTabellaBase(CampiTabella CampoTabella)
    {
      var res = string.Empty;
      try
      {
        if (EntityDinamica.GetCategorieAssociateAlCampoTabellaBase(CampoTabella.CodCampo, CampoTabella.CodTabella) == string.Empty)
        {

          if (EntityDinamica.DropColonnaTabDinamica(CampoTabella.CodTabella, CampoTabella.CodCampo, ClsStrutture.Prefisso.Prefisso_Base) == -1)
          {
            CampoTabella.Delete();
            res = "OK.";
          }
          else
          {
            res = "Errore Tabella Base: la colonna nelle tabelle di base non è stata eliminata. ";
          }
        }
        else
        {
          res = "Errore Tabella Base: Esistono categorie associate alla Tabella base. ";
        }
      }
      catch (Exception ex)
      {
        res = ex.Message;
      }
      return res;
    }

    /// <summary>
    /// Maps type letters to SQL types: "A" becomes nvarchar with the given length, "N" int, "V"
    /// float, "D" datetime. Unknown letters fall back to int.
    /// </summary>
    private static string CostruisciTipo(string strLettera, short? lunghezza)
    {
      switch (strLettera)
      {
        case "A":
          return "[nvarchar](" + lunghezza.ToString() + ")";
        case "N":
          return "[int]";
        case "V":
          return "[float]";
        case "D":
          return "[datetime]";
        default:
          return "[int]";
      }
    }
  }
}
