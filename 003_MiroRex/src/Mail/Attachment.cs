/*
 * Builds a mail attachment from a file on disk or from bytes in memory and keeps its name, MIME
 * content type and contents. The content type is looked up once, at construction, from the file
 * name's extension in the Windows registry's class root, with application/octet-stream as the
 * fallback. Setting FileName later leaves ContentType unchanged. File reading and base64 splitting
 * go through IOBase.
 */
using System;
using System.IO;
using Microsoft.Win32;

namespace MiroRex.Mail
{
    [Serializable]
    public sealed class Attachment 
    {
        string fileName;
        string contentType;
        byte[] fileData;
        
        /// <summary>
        /// Uses the last component of path as the attachment's name, so docs/report.pdf becomes
        /// report.pdf.
        /// </summary>
        public Attachment(string path) : this(path, Path.GetFileName(path)) {}   

        public Attachment(string path, string fileName)
        {
            this.fileName = fileName;
            // The type follows the given name, not path, so a file stored as .tmp but named
            // report.pdf gets the .pdf type.
            this.contentType = GenerateContentType(Path.GetExtension(this.fileName));
            this.fileData = ReadFile(path);
        }

        public Attachment(string fileName, byte[] fileData)
        {
            this.fileName = fileName;
            // Null is accepted here and stored as an empty file.
            this.fileData = fileData != null ? fileData : new byte[0]; // allowed to be empty file
            this.contentType = GenerateContentType(Path.GetExtension(this.fileName));
        }

        #region Public Properties
        
        public string FileName
        {
            get
            {
                return fileName;
            }
            set
            {
                IOBase.CheckForNull(value);
                fileName = value;
            }
        }

        public string ContentType
        {
            get
            {
                return contentType;
            }
            set
            {
                IOBase.CheckForNull(value);
                contentType = value;
            }
        }

        /// <summary>
        /// Encodes the whole file on every read and passes the text to IOBase.SplitBase64String.
        /// </summary>
        public string  FileBase64Data
        {
            get
            {
                return SplitBase64String(ToBase64String(fileData));
            }
        }

        public byte[] FileData
        {
            get
            {
                return fileData;
            }
            set
            {
                IOBase.CheckForNull(value);
                fileData = value;
            }
        }

        public long FileSize
        {
            get
            {
                return fileData.Length;
            }
        }
        
        #endregion 

        string ToBase64String(byte[] fileData)
        {
            return Convert.ToBase64String(fileData, 0, fileData.Length);
        }
        
        string SplitBase64String(string base64String)
        {
            return IOBase.SplitBase64String(base64String);
        }

        byte[] ReadFile(string path)
        {
            return IOBase.ReadFile(path);
        }
        
        /// <summary>
        /// Opens the extension, such as .pdf with its leading dot, as a subkey of the class root
        /// and reads its Content Type value; a missing key or a missing or non-string value gives
        /// application/octet-stream.
        /// </summary>
        string GenerateContentType(string extension)
        {
            RegistryKey cRoot = Registry.ClassesRoot;

            cRoot = cRoot.OpenSubKey(extension);

            if(cRoot == null)
            {
                return "application/octet-stream";
            }

            string type;

            using(cRoot)
            {
                type = cRoot.GetValue("Content Type") as string;
            }

            if(type == null)
            {
                return "application/octet-stream";
            }

            return type;
        }
    }
}
