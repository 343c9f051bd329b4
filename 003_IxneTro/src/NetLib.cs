/*
 * Declares the managed entry points into the native netlib40 library for sending mail and for
 * HTTP, HTTPS or FTP transfers, along with the fixed-layout structs and enums those calls take.
 * Each session follows the same order: an Init call fills an int handle through its out parameter,
 * setter and callback calls configure that handle, Send runs the operation, and Free releases the
 * handle. Calls return an int status that can be compared with S_OK, and the NXC_Err_Format
 * functions turn a status into text written into a caller-supplied byte buffer.
 */
using System.Runtime.InteropServices;

namespace IxneTro
{
    public class NetLib
    {
        /// <summary>
        /// With Pack = 1 there is no padding, so the native side sees 4 + 4 + 256 + 4 + 128 + 128 =
        /// 524 bytes, because the enum field is marshalled as a 4-byte int.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        public struct NXC_ServerInfoA
        {
            public int dwSize;
            public NXC_Services serviceType;
            /// <summary>
            /// ByValArray copies exactly SizeConst bytes inline into the struct, so the managed
            /// array should have that length. The text is passed as raw bytes, so the caller must
            /// encode it and fill the array.
            /// </summary>
            [MarshalAs(UnmanagedType.ByValArray, SizeConst = 256)]
            public byte[] szServerAddress;
            public int nPort;
            [MarshalAs(UnmanagedType.ByValArray, SizeConst = 128)]
            public byte[] szUser;
            [MarshalAs(UnmanagedType.ByValArray, SizeConst = 128)]
            public byte[] szPassword;
        };

        public enum NXC_Services
        {
            Service_HTTP	= 0,
            Service_HTTPS	= 1,
            Service_FTP	= 2,
        }

        /// <summary>
        /// Packed layout: 4 + 256 + 4 + 128 + 128 + 4 = 524 bytes, with nFlags last.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        public struct NXC_SMTPInfoA
        {
            public int dwSize;
            [MarshalAs(UnmanagedType.ByValArray, SizeConst = 256)]
            public byte[] szServerAddress;
            public int nPort;
            [MarshalAs(UnmanagedType.ByValArray, SizeConst = 128)]
            public byte[] szUser;
            [MarshalAs(UnmanagedType.ByValArray, SizeConst = 128)]
            public byte[] szPassword;
            /// <summary>
            /// Holds NXC_MailFlags bits OR-ed together. For example, Flags_NeedAuth | Flags_NeedTLS
            /// gives 3.
            /// </summary>
            public int nFlags;
        };

        public enum NXC_MailType
        {
            MailType_Client		= 0,
            MailType_SMTP	= 1,
        }

        /// <summary>
        /// Packed layout: 4 + 256 + 4 + 128 + 128 = 520 bytes. This is passed by ref to
        /// NXC_xTP_Init together with a separate NXC_ProxyTypes value.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        public struct NXC_ProxyInfoA
        {
            public int dwSize;
            [MarshalAs(UnmanagedType.ByValArray, SizeConst = 256)]
            public byte[] szServerAddress;
            public int nPort;
            [MarshalAs(UnmanagedType.ByValArray, SizeConst = 128)]
            public byte[] szUser;
            [MarshalAs(UnmanagedType.ByValArray, SizeConst = 128)]
            public byte[] szPassword;
        };

        public enum NXC_ProxyTypes
        {
            ProxyType_PreConfig	= 0,
            ProxyType_Direct	= 1,
            ProxyType_Proxy		= 3
        }

        /// <summary>
        /// The delegate passed to a SetCallback call must stay referenced on the managed side for
        /// as long as the native code may call it. Otherwise the garbage collector can reclaim it
        /// while the native side still holds the pointer.
        /// </summary>
        public delegate bool UserCallBackFunc(int state, int level, int param);

        public enum NXC_CallbackStage
        {
            NXC_CallbackStage_Start = 1,
            NXC_CallbackStage_Processing = 2,
            NXC_CallbackStage_Finish = 3,
        }

        /// <summary>
        /// Bit values meant to be combined into NXC_SMTPInfoA.nFlags.
        /// </summary>
        public enum NXC_MailFlags
        {
            Flags_NeedAuth		= 0x00000001,
            Flags_NeedTLS		= 0x00000002,
        }

        public enum NXC_MailPriority
        {
            MailPriority_Low	= 0,
            MailPriority_Normal	= 1,
            MailPriority_High	= 2,
        }

        public enum NXC_MailRecipient
        {
            Recipient_Author	= 0,
            Recipient_To		= 1,
            Recipient_Cc		= 2,
            Recipient_BCc		= 3
        }

        /// <summary>
        /// NXC_Mail_Send takes its flags as a plain int, so this value must be cast when passed.
        /// </summary>
        public enum NXC_MailSendFlags
        {
            SFlag_MAPI_SendDialog	= 0X08
        }

        /// <summary>
        /// NXC_xTP_Send takes its flags as a plain int, so this value must be cast when passed.
        /// </summary>
        public enum NXC_xTPSendFlags
        {
            SFlag_FTP_PassiveMode	= 0x00000001,
        }
        
        /// <summary>
        /// Status value that the int results of the NXC_ calls can be compared against.
        /// </summary>
        public const int S_OK = 0;
        /// <summary>
        /// Creates a mail session and returns its handle through the out parameter. The handle is
        /// the first argument of every later NXC_Mail_ call and must end with NXC_Mail_Free.
        /// </summary>
        [DllImport("netlib40")]
        public static extern int NXC_Mail_Init(out int mail, 
            NXC_MailType type, 
            ref NXC_SMTPInfoA smtp);
        [DllImport("netlib40")]
        public static extern void NXC_Mail_Free(int mail); 
        /// <summary>
        /// clb_param is an int passed alongside the delegate.
        /// </summary>
        [DllImport("netlib40")]
        public static extern int NXC_Mail_SetCallback(int mail, 
            UserCallBackFunc clb_fn, 
            int clb_param); 
        /// <summary>
        /// A variants marshal strings as ANSI in the system code page, and W variants marshal as
        /// UTF-16.
        /// </summary>
        [DllImport("netlib40")]
        public static extern int NXC_Mail_SetRecipientA(int mail, 
            NXC_MailRecipient recp_type, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string recp_email, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string recp_nick); 
        /// <summary>
        /// Only the nick is marshalled as UTF-16 here; the email stays ANSI.
        /// </summary>
        [DllImport("netlib40")]
        public static extern int NXC_Mail_SetRecipientW(int mail, 
            NXC_MailRecipient recp_type, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string recp_email, 
            [MarshalAs(UnmanagedType.LPWStr)] 
            string recp_nick); 
        /// <summary>
        /// Takes all recipients of one kind in a single string rather than one address per call.
        /// </summary>
        [DllImport("netlib40")]
        public static extern int NXC_Mail_SetRecipientsA(int mail, 
            NXC_MailRecipient recp_type, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string recps); 
        [DllImport("netlib40")]
        public static extern int NXC_Mail_SetRecipientsW(int mail, 
            NXC_MailRecipient recp_type, 
            [MarshalAs(UnmanagedType.LPWStr)] 
            string recps); 
        [DllImport("netlib40")]
        public static extern int NXC_Mail_SetHeaderA(int mail, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string name, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string svalue); 
        /// <summary>
        /// The header name stays ANSI while the value is UTF-16.
        /// </summary>
        [DllImport("netlib40")]
        public static extern int NXC_Mail_SetHeaderW(int mail, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string name, 
            [MarshalAs(UnmanagedType.LPWStr)] 
            string svalue); 
        [DllImport("netlib40")]
        public static extern int NXC_Mail_SetSubjectA(int mail, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string lpszSubject); 
        [DllImport("netlib40")]
        public static extern int NXC_Mail_SetSubjectW(int mail, 
            [MarshalAs(UnmanagedType.LPWStr)] 
            string lpwszSubject); 
        [DllImport("netlib40")]
        public static extern int NXC_Mail_SetPriority(int mail, 
            NXC_MailPriority dwPriority); 
        [DllImport("netlib40")]
        public static extern int NXC_Mail_AddAttachmentA(int mail, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string lpszFile, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string lpszAlias, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string lpszMime); 
        /// <summary>
        /// File and alias are UTF-16 while the MIME type stays ANSI.
        /// </summary>
        [DllImport("netlib40")]
        public static extern int NXC_Mail_AddAttachmentW(int mail, 
            [MarshalAs(UnmanagedType.LPWStr)] 
            string lpwszFile, 
            [MarshalAs(UnmanagedType.LPWStr)] 
            string lpwszAlias, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string lpwszMime); 
        [DllImport("netlib40")]
        public static extern int NXC_Mail_SetContentA(int mail, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string lpContent); 
        [DllImport("netlib40")]
        public static extern int NXC_Mail_SetContentW(int mail, 
            [MarshalAs(UnmanagedType.LPWStr)] 
            string lpContent); 
        [DllImport("netlib40")]
        public static extern int NXC_Mail_Send(int mail, 
            int flags); 
        /// <summary>
        /// Creates a transfer session from the server info and the proxy settings, and returns the
        /// handle through the out parameter. That handle must end with NXC_xTP_Free.
        /// </summary>
        [DllImport("netlib40")]
        public static extern int NXC_xTP_Init(out int xtp, 
            ref NXC_ServerInfoA server, 
            NXC_ProxyTypes proxyType, 
            ref NXC_ProxyInfoA proxy); 
        [DllImport("netlib40")]
        public static extern void NXC_xTP_Free(int xtp); 
        [DllImport("netlib40")]
        public static extern int NXC_xTP_SetCallback(int xtp, 
            UserCallBackFunc clb_fn, 
            int clb_param); 
        [DllImport("netlib40")]
        public static extern int NXC_xTP_SetHeaderA(int xtp, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string name, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string svalue); 
        [DllImport("netlib40")]
        public static extern int NXC_xTP_SetHeaderW(int xtp, 
            [MarshalAs(UnmanagedType.LPWStr)] 
            string name, 
            [MarshalAs(UnmanagedType.LPWStr)] 
            string svalue); 
        [DllImport("netlib40")]
        public static extern int NXC_xTP_SetFieldA(int xtp, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string name, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string value); 
        /// <summary>
        /// In this W variant only the value is UTF-16; the field name stays ANSI.
        /// </summary>
        [DllImport("netlib40")]
        public static extern int NXC_xTP_SetFieldW(int xtp, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string name, 
            [MarshalAs(UnmanagedType.LPWStr)] 
            string value); 
        [DllImport("netlib40")]
        public static extern int NXC_xTP_AddFileA(int xtp, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string field_name, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string file_name, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string dest_name); 
        /// <summary>
        /// field_name stays ANSI while the file and destination names are UTF-16.
        /// </summary>
        [DllImport("netlib40")]
        public static extern int NXC_xTP_AddFileW(int xtp, 
            [MarshalAs(UnmanagedType.LPStr)] 
            string field_name, 
            [MarshalAs(UnmanagedType.LPWStr)] 
            string file_name, 
            [MarshalAs(UnmanagedType.LPWStr)] 
            string dest_name); 
        [DllImport("netlib40")]
        public static extern int NXC_xTP_Send(int xtp, 
            int flags); 
        /// <summary>
        /// buf is a byte array, which is blittable, so it is pinned and the native text is written
        /// straight into it. maxlen should not exceed buf.Length, and the caller decodes the bytes
        /// into a string.
        /// </summary>
        [DllImport("netlib40")]
        public static extern int NXC_Err_FormatSeverity(int errorcode, 
            byte[] buf, 
            int maxlen);
        [DllImport("netlib40")]
        public static extern int NXC_Err_FormatFacility(int errorcode, 
            byte[] buf, 
            int maxlen);
        [DllImport("netlib40")]
        public static extern int NXC_Err_FormatErrorCode(int errorcode, 
            byte[] buf, 
            int maxlen);
    }
}
