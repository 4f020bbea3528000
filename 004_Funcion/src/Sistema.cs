/*
 * Reports folder and file names of the assembly that calls these methods and of the assembly
 * holding Sistema itself.
 */
using System.Windows;
using System.Windows.Forms;
using System.IO;
using System.Security.Cryptography;
using System.Reflection;

namespace Funcion
{
    public class Sistema
    {
        public Sistema()
        {
        }

        /// <summary>
        /// Uses the calling assembly, the one whose code called AppPath; backSlash appends a
        /// trailing backslash.
        /// </summary>
        public string AppPath(bool backSlash = false)
        {
            string ret = Path.GetDirectoryName(Assembly.GetCallingAssembly().Location);
            if (backSlash)
                ret += "\\";
            return ret;
        }

        /// <summary>
        /// Returns just the file name, or the full path when fullPath is true.
        /// </summary>
        public string AppExeName(bool fullPath = false)
        {
            string ret = Assembly.GetCallingAssembly().Location;
            FileInfo fi = new FileInfo(ret);
            if (fullPath)
                ret = fi.FullName;
            else
            {
                ret = fi.Name;
            }

            return ret;
        }

        /// <summary>
        /// Uses the executing assembly, the one containing Sistema, whoever the caller is.
        /// </summary>
        public string DLLPath(bool backSlash = false)
        {
            string ret = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            if (backSlash)
                ret += "\\";
            return ret;
        }

        public string DLLName(bool fullPath = false)
        {
            string ret = Assembly.GetExecutingAssembly().Location;
            FileInfo fi = new FileInfo(ret);
            if (fullPath)
                ret = fi.FullName;
            else
            {
                ret = fi.Name;
            }

            return ret;
        }
    }
}
