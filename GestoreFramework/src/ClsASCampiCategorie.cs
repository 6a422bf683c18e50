/*
 * Maps rows of the DB.AS_CampiCategorie layer to and from a plain object that holds three nullable
 * codes, the same three that GetByPk takes as its key. The static read methods call the DB layer
 * and copy each returned record into a new instance through GetDB. The instance methods work the
 * other way: they copy the three properties into a fresh DB record with ValorizzaRecordByDB and
 * call its Insert, Update or Delete. Each data method except
 * GetCodCampiCategoriaDateValiditaDocumenti catches its exceptions, passes them to
 * ClsGestioneMessaggi.GeneraErrore and returns null or 0 instead. ClsASCampiCategorie_Collection
 * carries the mapped list together with a separate row total.
 */
using System;
using System.Collections.Generic;
using DB;

namespace GestoreFramework
{
    public class ClsASCampiCategorie : Cls_Base
    {
    	/// <summary>
    	/// The static methods pass this sender to the message manager because they have no instance
    	/// of their own. Being static, it is shared by every caller, so setting it changes the
    	/// sender of every later static error report.
    	/// </summary>
    	public static object senderStatico;
		/// <summary>
		/// Combined with each method's own name in GetChiamante to label the error reports raised
		/// by this class.
		/// </summary>
		private const string NomeClasse = "ClsASCampiCategorie";
    
		#region property
    
    	/// <summary>
    	/// A null value means the code is unset; ValorizzaRecordByDB copies all three codes into
    	/// the DB record as they stand, nulls included.
    	/// </summary>
    	private Int32? _CodCategoria;
    	public Int32? CodCategoria
		{
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }

    	private Int32? _CodCampoCategoria;
    	public Int32? CodCampoCategoria
		{
            get { return _CodCampoCategoria; }
            set { _CodCampoCategoria = value; }
        }

    	private Int32? _CodCampoTipoDocumento;
    	public Int32? CodCampoTipoDocumento
		{
            get { return _CodCampoTipoDocumento; }
            set { _CodCampoTipoDocumento = value; }
        }


		#endregion

		#region Costruttori
		
		public ClsASCampiCategorie()
		{
		}
		
		/// <summary>
		/// The sender goes to Cls_Base; the instance methods below report their errors through
		/// senderPerGestore, while the static methods use senderStatico.
		/// </summary>
		public ClsASCampiCategorie(object sender) : base(sender)
		{}
	    
    	#endregion //FINE COSTRUTTORI

		#region metodi pubblici
		
		/// <summary>
		/// Restituisce un oggetto ClsASCampiCategorie che rispecchia le caratteristiche
		/// di una istanza del database.
		/// </summary>
        public static ClsASCampiCategorie GetByPk(object par_CodCategoria,object par_CodCampoCategoria,object par_CodCampoTipoDocumento)
		{
			const string NomeMetodo = "GetByPK";
		    String identChiamante = GetChiamante(NomeClasse , NomeMetodo); 
			
			// Null comes back both when the DB layer finds no row and when it throws, so a caller
			// can tell the two cases apart only through the error message that was raised.
			try
            		{
            			DB.AS_CampiCategorie istanza = DB.AS_CampiCategorie.GetByPk(par_CodCategoria,par_CodCampoCategoria,par_CodCampoTipoDocumento);
            
            			if(istanza != null)
            			{
            				return GetDB(istanza);
            			}
            			else
            			{
            				return null;
            			}
    		     }
		         catch (Exception ex)
        		{
        			GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, identChiamante, ex.ToString(),
        														 Utility.ClsStrutture.enumTipoErrore.
        															ErroreNonRiconosciuto);
        			return null;
        }
		}

			/// <summary>
			/// A new DB record is built from the current properties on every call, so no DB object
			/// is kept between calls. The DB method's int is returned unchanged, and any exception,
			/// including one from a null record, yields 0.
			/// </summary>
			public int Insert()
		{
			const string NomeMetodo = "Insert";
		    String identChiamante = GetChiamante(NomeClasse , NomeMetodo); 

			try
			{
			    return ValorizzaRecordByDB().Insert();
	        }
	        catch (Exception ex)
	        {
	            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, identChiamante, ex.ToString(),
	                                                             Utility.ClsStrutture.enumTipoErrore.
	                                                                ErroreNonRiconosciuto);
	            return 0;
	        }
		}
		
		/// <summary>
		/// Same flow as Insert, but calls the DB record's Update; any exception gives 0.
		/// </summary>
		public int Update()
		{
			const string NomeMetodo = "Update";
		    String identChiamante = GetChiamante(NomeClasse , NomeMetodo); 

			try
			{
			    return ValorizzaRecordByDB().Update();
	        }
	        catch (Exception ex)
	        {
	            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, identChiamante, ex.ToString(),
	                                                             Utility.ClsStrutture.enumTipoErrore.
	                                                                ErroreNonRiconosciuto);
	            return 0;
	        }
		}
		
		/// <summary>
		/// Same flow as Insert, but calls the DB record's Delete; any exception gives 0.
		/// </summary>
		public int Delete()
		{
			const string NomeMetodo = "Delete";
		    String identChiamante = GetChiamante(NomeClasse , NomeMetodo); 

			try
			{
			    return ValorizzaRecordByDB().Delete();
	        }
	        catch (Exception ex)
	        {
	            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, identChiamante, ex.ToString(),
	                                                             Utility.ClsStrutture.enumTipoErrore.
	                                                                ErroreNonRiconosciuto);
	            return 0;
	        }
		}

		#endregion


		#region metodi privati

		/// <summary>
		/// The braces after the constructor form a plain block, not an object initializer, so the
		/// three assignments run as ordinary statements. Null is returned only if a setter throws,
		/// and the caller's call on that null then fails inside the caller's own catch.
		/// </summary>
		private DB.AS_CampiCategorie ValorizzaRecordByDB()
		{
			const string NomeMetodo = "ValorizzaRecordByDB";
		    String identChiamante = GetChiamante(NomeClasse , NomeMetodo); 

			try
			{

			    DB.AS_CampiCategorie temp = new AS_CampiCategorie();
				{

				    temp.CodCampoCategoria = CodCampoCategoria;
					temp.CodCampoTipoDocumento = CodCampoTipoDocumento;
					temp.CodCategoria = CodCategoria;
				};
	            return temp;
	        }
	        catch (Exception ex)
	        {
	            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, identChiamante, ex.ToString(),
	                                                             Utility.ClsStrutture.enumTipoErrore.
	                                                                ErroreNonRiconosciuto);
	            return null;
	        }
		}
		/// <summary>
		/// Copies every DB row, in order, into a new collection and leaves
		/// TotaleRighePerPaginazione at 0. If the DB call throws or returns a null collection, the
		/// foreach fails and the method returns null rather than an empty list.
		/// </summary>
		public static ClsASCampiCategorie_Collection GetAllCollection()
		{
			const string NomeMetodo = "GetAllCollection";
		    String identChiamante = GetChiamante(NomeClasse , NomeMetodo); 

			try
			{
				DB.AS_CampiCategorie_Collection col = DB.AS_CampiCategorie.GetAllCollection();
				ClsASCampiCategorie_Collection collTemp = new ClsASCampiCategorie_Collection();

			    if (collTemp != null)
			    {
			        foreach (DB.AS_CampiCategorie t in col)
			        {
			            collTemp.Add(GetDB(t));
			        }
			    }
			    return collTemp;
	        }
	        catch (Exception ex)
	        {
	            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, identChiamante, ex.ToString(),
	                                                             Utility.ClsStrutture.enumTipoErrore.
	                                                                ErroreNonRiconosciuto);
	            return null;
	        }
		}

        /// <summary>
        /// Same mapping as GetAllCollection, but the rows come from the DB filter on category and
        /// document-type field code. An empty DB result gives an empty collection; an exception
        /// gives null.
        /// </summary>
        public static ClsASCampiCategorie_Collection GetByCodiceCategoriaCodCampoTipoDocumento(int CodCategoria, int CodCampoTipoDocumento)
		{
            const string NomeMetodo = "GetAllCollection";
		    String identChiamante = GetChiamante(NomeClasse , NomeMetodo); 

			try
			{
                DB.AS_CampiCategorie_Collection col = DB.AS_CampiCategorie.GetByCodiceCategoriaCodCampoTipoDocumento(CodCategoria, CodCampoTipoDocumento);
				ClsASCampiCategorie_Collection collTemp = new ClsASCampiCategorie_Collection();

				if (collTemp != null)
				{
                    foreach (DB.AS_CampiCategorie t in col)
			        {
			            collTemp.Add(GetDB(t));
			        }
			    }
			    return collTemp;
	        }
	        catch (Exception ex)
	        {
	            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, identChiamante, ex.ToString(),
	                                                             Utility.ClsStrutture.enumTipoErrore.
	                                                                ErroreNonRiconosciuto);
	            return null;
	        }
		}

		#endregion
		
		    /// <summary>
		    /// Builds the copy with the parameterless constructor. A null record throws inside the
		    /// try and yields null, which the collection methods then add as an element.
		    /// </summary>
		    private static ClsASCampiCategorie GetDB(DB.AS_CampiCategorie t)
        {
            const string NomeMetodo = "GetDB";
		    String identChiamante = GetChiamante(NomeClasse , NomeMetodo); 

            try
            {

                ClsASCampiCategorie myClass = new ClsASCampiCategorie();

                myClass.CodCampoCategoria = t.CodCampoCategoria;
                myClass.CodCampoTipoDocumento = t.CodCampoTipoDocumento;
                myClass.CodCategoria = t.CodCategoria;
                return myClass; 
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, identChiamante, ex.ToString(),
                                                                 Utility.ClsStrutture.enumTipoErrore.
                                                                    ErroreNonRiconosciuto);
                return null;
            }
        }

        /// <summary>
        /// Forwards to the DB layer without a try block, so exceptions reach the caller. The two
        /// ref codes hold whatever the DB method leaves in them, and its bool result is returned as
        /// is.
        /// </summary>
        public static bool GetCodCampiCategoriaDateValiditaDocumenti(int codCategoria, ref int codCampoCategoriaDataInizioValidita,
                ref int codCampoCategoriaDataFineValidita)
        {
            return DB.AS_CampiCategorie.GetCodCampiCategoriaDateValiditaDocumenti(codCategoria, ref codCampoCategoriaDataInizioValidita,
                ref codCampoCategoriaDataFineValidita);
        }
      
    	}


    #region CLASSE COLLECTION


    /// <summary>
    /// Serializable list of mapped rows; none of the methods shown here ever assigns
    /// TotaleRighePerPaginazione.
    /// </summary>
    [Serializable]
    public class ClsASCampiCategorie_Collection : List<ClsASCampiCategorie>
    {
        private int _totaleRighePerPaginazione;

        public ClsASCampiCategorie_Collection()
		{}

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

    }
    #endregion
    
}//---------------------------- FINE NAMESPACE -----------------------
