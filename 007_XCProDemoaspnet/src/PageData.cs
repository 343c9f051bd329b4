/*
 * Keeps a PDF handle, file name and page count in the ASP.NET session so they outlive one request.
 * Update stores a ThisPageInfo record, each property reaches it through PageInfo, and Unload or
 * Dispose release the handle and set it to 0.
 */
using System;
using System.Web.SessionState;

namespace XCProDemo_aspnet
{
    public class PageData : System.IDisposable
    {
        public void Dispose()
        {
            // Uses the record cached by the last PageInfo read, so nothing is released if no
            // property was read first.
            if (m_PageInfo != null && m_PageInfo.m_pdf != 0)
            {
                XCPro_Defs.PXCp_Delete(m_PageInfo.m_pdf);
                m_PageInfo.m_pdf = 0;
            }
        }

        public PageData(HttpSessionState session)
        {
            Update(session);
        }

        public void Update(HttpSessionState session)
        {
            m_Session = session;

            if (m_Session != null)
            {
                // With no ToString override the key is the type name, so every PageData in one
                // session shares one record, and an existing record is kept.
                if (m_Session[this.ToString()] == null)
                {
                    ThisPageInfo info = new ThisPageInfo();
                    m_Session.Add(this.ToString(), info);
                }
            }
        }

        public void Unload(bool bUnload)
        {
            if (bUnload)
            {
                ThisPageInfo info = this.PageInfo;

                common.UninitPDF(ref info.m_pdf);
                info.m_pdf = 0;
            }
        }

        private ThisPageInfo PageInfo
        {
            get
            {
                // Read from the session on every access; a null session here throws.
                m_PageInfo = (ThisPageInfo)m_Session[this.ToString()];
                return m_PageInfo;
            }
        }
        public string File
        {
            get { return PageInfo.m_File; }
            set { PageInfo.m_File = value; }
        }
        public int PDF
        {
            get { return PageInfo.m_pdf; }
            set { PageInfo.m_pdf = value; }
        }
        public int PagesCount
        {
            get { return PageInfo.m_PagesCount; }
            set { PageInfo.m_PagesCount = value; }
        }

        private class ThisPageInfo
        {
            public bool IsEmpty() { return m_File == "" && m_pdf == 0 && m_PagesCount == 0; }

            public string m_File = "";
            public int m_pdf = 0;
            public int m_PagesCount = 0;
        }

        private HttpSessionState m_Session;
        private ThisPageInfo m_PageInfo;

    }
}
