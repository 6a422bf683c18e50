/*
 * Finds or closes open forms by comparing their exact runtime type with tipoForm over
 * Application.OpenForms, so subclasses of tipoForm do not match.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace UtilityInterfaccia
    {
    /// <summary>
    /// Ricerca e chiusura delle form aperte per tipo
    /// </summary>
    public static class UtilityForm
        {
        /// <summary>
        /// Returns the first match, or null when no form of that type is open.
        /// </summary>
        public static Form IsFormAlreadyOpen(Type tipoForm)
            {
            foreach (Form frm in Application.OpenForms)
                {
                if (frm.GetType() == tipoForm)
                    return frm;
                }
            return null;
            }

        public static void ClosedForm(Type tipoForm)
            {
            // Matches are collected first because closing a form removes it from
            // Application.OpenForms, which would break the enumeration.
            List<Form> lst = new List<Form>();
            foreach (Form frm in Application.OpenForms)
                {
                if (frm.GetType() == tipoForm)
                    lst.Add(frm);
                }
            foreach (Form frm in lst)
                frm.Close();
            }
        }
    }
