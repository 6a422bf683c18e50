/*
 * Event data that passes the list of files read from the scanner to event handlers through a
 * read-only property.
 */
using System;
using System.Collections.Generic;

namespace BF_Twain
{
    public class ScannerEventArgs : EventArgs
    {
        //files letti dallo scanner
        private List<String> m_ScannerFiles;

        #region costruttori
        public ScannerEventArgs(List<String> _files)
        {
            // The caller's list is stored as given, not copied, so changes made to it later show
            // up in ScannerFiles; null is kept too.
            m_ScannerFiles = _files;
        }
        #endregion costruttori

        #region proprietà pubbliche
        public List<String> ScannerFiles
        {
            get { return m_ScannerFiles; }
        }
        #endregion proprietà pubbliche
    }
}
