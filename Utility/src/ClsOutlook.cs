/*
 * Holds one e-mail record, with its direction marked by the INGRESSO or USCITA constant in Tipo.
 * Its properties are exposed by name through reflection, for listing, type-checking and reading as
 * text.
 */
using System;
using System.Collections.Generic;
using System.Reflection;

namespace Utility {
    public class ClsOutlook {
        public const String C_TIPO_EMAIL_INGRESSO = "INGRESSO";
        public const String C_TIPO_EMAIL_USCITA = "USCITA";

        public DateTime Data {
            get;
            set;
        }

        public String Oggetto {
            get;
            set;
        }

        public String Destinatario {
            get;
            set;
        }

        public String Mittente {
            get;
            set;
        }

        public String Testo {
            get;
            set;
        }

        public String IdMsgOutlook {
            get;
            set;
        }

        public String Tipo {
            get;
            set;
        }

        /// <summary>
        /// Returns the public property names except Tipo and IdMsgOutlook, so Data, Oggetto,
        /// Destinatario, Mittente and Testo, in reflection's order; on failure, the names gathered
        /// so far are returned.
        /// </summary>
        public List<String> GetProperties() {
            var listOfProperties = new List<string>();
            try {
                IList<PropertyInfo> props = new List<PropertyInfo>(GetType().GetProperties());
                foreach (var propertyInfo in props) {
                    if (propertyInfo.Name != "Tipo" &&
                        propertyInfo.Name != "IdMsgOutlook")
                        listOfProperties.Add(propertyInfo.Name);
                }

                return listOfProperties;
            }
            catch (Exception)
            {
                return listOfProperties;
            }
        }

        /// <summary>
        /// True only when the named property currently holds a DateTime, as Data does; an unknown
        /// name throws inside and gives false, as does a null string property.
        /// </summary>
        public bool IsPropertyDataType(string propertyName) {
            try {
                object value = GetType().GetProperty(propertyName).GetValue(this, null);
                if (value != null)
                {
                    if (value.GetType().Equals(typeof(DateTime)))
                        return true;
                }
                return false;
            }
            catch {
                return false;
            }
        }

        /// <summary>
        /// Returns the value's ToString, so Data uses the current culture's format; an unknown name
        /// or a null value gives null.
        /// </summary>
        public string GetPropertyValue(string propertyName) {
            try {
                return GetType().GetProperty(propertyName).GetValue(this, null).ToString();
            }
            catch {
                return null;
            }
        }
    }
}
