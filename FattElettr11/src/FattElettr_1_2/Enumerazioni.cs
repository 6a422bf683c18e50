/*
 * Code lists for the 1.2 model, each enum bound to the 1.2 namespace. XmlSerializer writes and
 * reads a member by its name, so renaming a member changes the XML. A field of one of these types
 * without a Specified flag falls back to the first member when unset. Text that matches no member
 * makes deserialization fail.
 */
namespace FattElettr_1_2
{
    using System;
    using System.Xml.Serialization;

    // FatturaPA 1.2 / 1.2.1 code lists.
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum FormatoTrasmissioneType { FPA12, FPR12 }

    /// <summary>
    /// TD16 to TD24 follow TD06 in declaration order, so their numeric values do not match the code
    /// digits; for example, (int)TD16 is 6. Compare by member, not by cast integer.
    /// </summary>
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum TipoDocumentoType { TD01, TD02, TD03, TD04, TD05, TD06, TD16, TD17, TD18, TD19, TD20, TD21, TD22, TD23, TD24 }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum TipoRitenutaType { RT01, RT02 }

    /// <summary>
    /// L1, M1, O1 and V1 come after Z, so (int)L1 is 23. F, J and K are not members.
    /// </summary>
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum CausalePagamentoType { A, B, C, D, E, G, H, I, L, M, N, O, P, Q, R, S, T, U, V, W, X, Y, Z, L1, M1, O1, V1 }

    /// <summary>
    /// A single-member list can only hold SI. Where a field of such a type has a Specified flag,
    /// that flag alone decides whether the element is written.
    /// </summary>
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum BolloVirtualeType { SI }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum TipoCassaType { TC01, TC02, TC03, TC04, TC05, TC06, TC07, TC08, TC09, TC10, TC11, TC12, TC13, TC14, TC15, TC16, TC17, TC18, TC19, TC20, TC21, TC22 }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum RitenutaType { SI }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum NaturaType { N1, N2, N3, N4, N5, N6, N7 }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum TipoScontoMaggiorazioneType { SC, MG }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum Art73Type { SI }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum TipoCessionePrestazioneType { SC, PR, AB, AC }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum EsigibilitaIVAType { D, I, S }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum CondizioniPagamentoType { TP01, TP02, TP03 }

    /// <summary>
    /// MP22 is the one member added over the 1.1 list. MP01 is the zero member, so an unset
    /// ModalitaPagamento writes MP01.
    /// </summary>
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum ModalitaPagamentoType { MP01, MP02, MP03, MP04, MP05, MP06, MP07, MP08, MP09, MP10, MP11, MP12, MP13, MP14, MP15, MP16, MP17, MP18, MP19, MP20, MP21, MP22 }

    /// <summary>
    /// RF03 is not a member. An unset RegimeFiscale writes RF01.
    /// </summary>
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum RegimeFiscaleType { RF01, RF02, RF04, RF05, RF06, RF07, RF08, RF09, RF10, RF11, RF12, RF13, RF14, RF15, RF16, RF17, RF18, RF19 }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum SocioUnicoType { SU, SM }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum StatoLiquidazioneType { LS, LN }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum SoggettoEmittenteType { CC, TZ }

    // Element names of the Denominazione | Nome, Cognome choice of AnagraficaType.
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2", IncludeInSchema=false)]
    public enum ItemsChoiceType3
    {
        /// <summary>
        /// Each XmlEnum value has the form namespace:name with an empty namespace, so it matches
        /// the unqualified child elements. IncludeInSchema=false keeps this enum out of generated
        /// schemas.
        /// </summary>
        [XmlEnum(":Cognome")]
        Cognome,
        [XmlEnum(":Denominazione")]
        Denominazione,
        [XmlEnum(":Nome")]
        Nome
    }

    // Element names of the same choice in RappresentanteFiscaleCessionarioType.
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2", IncludeInSchema=false)]
    public enum ItemsChoiceType4
    {
        /// <summary>
        /// These members are identical to ItemsChoiceType3, but the two are separate types, so a
        /// value of one cannot be stored in the other's ItemsElementName without conversion.
        /// </summary>
        [XmlEnum(":Cognome")]
        Cognome,
        [XmlEnum(":Denominazione")]
        Denominazione,
        [XmlEnum(":Nome")]
        Nome
    }
}
