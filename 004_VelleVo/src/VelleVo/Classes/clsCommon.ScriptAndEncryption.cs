/*
 * Runs report scripts and protects stored secrets through static members of one shared class.
 * ExecuteCode compiles C# or VB source in memory, finds a method that returns a DataTable and
 * calls it. Any errors land in the shared dtErrors table for the caller to read afterwards.
 * EncPass and DecPass make a deterministic round trip through the key that KeyedAes derives.
 * XMLEncryptor must run before WriteEncryptedXML or ReadEncryptedXML, because it sets the shared
 * key, IV and signature both rely on, so a file only opens under the user name and password it was
 * written with.
 */
using System;
using System.CodeDom.Compiler;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography;
using System.Text;
using Microsoft.CSharp;
using Microsoft.VisualBasic;

namespace VelleVo.Classes
{
    public static partial class clsCommon
    {
        #region Script code
        /// <summary>
        /// Compiles the given script code ("C#" or "VB") and runs it: the first public method that gives back a
        /// DataTable is called, its parameters filled by type (object[] with Args, string with the connection
        /// string, int with the connection type). Compiler and run errors go into dtErrors, one row each;
        /// then an empty table is given back.
        /// </summary>
        public static DataTable ExecuteCode(object[] Args, string Language, string Code, string ConnectionString, int ConnectionType, string Path)
        {
            // dtErrors is rebuilt on every call, which drops the rows of an earlier run, so
            // callers must read it before calling again.
            dtErrors = new DataTable("Errors");
            dtErrors.Columns.Add("Error");
            DataTable result = new DataTable();

            CodeDomProvider provider;
            // Only "VB", in any letter case, picks the VB compiler; every other value, null and
            // empty included, compiles as C#.
            if (string.Equals(Language, "VB", StringComparison.OrdinalIgnoreCase))
            {
                provider = new VBCodeProvider();
            }
            else
            {
                provider = new CSharpCodeProvider();
            }

            CompilerParameters options = new CompilerParameters();
            // The assembly is loaded straight into the process, so no file is written and its
            // types are reached through CompiledAssembly.
            options.GenerateInMemory = true;
            options.GenerateExecutable = false;
            options.ReferencedAssemblies.Add("System.dll");
            options.ReferencedAssemblies.Add("System.Data.dll");
            options.ReferencedAssemblies.Add("System.Xml.dll");
            options.ReferencedAssemblies.Add("System.Windows.Forms.dll");
            // Every .dll directly inside Path is referenced, but not those in subfolders; a null,
            // empty or missing Path skips this step.
            if (!string.IsNullOrEmpty(Path) && Directory.Exists(Path))
            {
                foreach (string dll in Directory.GetFiles(Path, "*.dll"))
                {
                    options.ReferencedAssemblies.Add(dll);
                }
            }

            try
            {
                CompilerResults compiled = provider.CompileAssemblyFromSource(options, Code);
                foreach (CompilerError err in compiled.Errors)
                {
                    // Warnings are ignored, but a single real error stops the run before loading,
                    // and the caller gets an empty table.
                    if (!err.IsWarning)
                    {
                        dtErrors.Rows.Add("Line " + err.Line + ": " + err.ErrorText);
                    }
                }
                if (dtErrors.Rows.Count != 0)
                {
                    return result;
                }

                // Only methods declared on public types count, and the return type must be exactly
                // DataTable, so a method returning a subclass is passed over; if several match,
                // the first in reflection order wins.
                MethodInfo method = compiled.CompiledAssembly.GetTypes()
                    .Where(t => t.IsPublic)
                    .SelectMany(t => t.GetMethods(BindingFlags.Public | BindingFlags.Instance | BindingFlags.Static | BindingFlags.DeclaredOnly))
                    .FirstOrDefault(m => m.ReturnType == typeof(DataTable));
                if (method == null)
                {
                    dtErrors.Rows.Add("The code has no public method that returns a DataTable.");
                    return result;
                }

                ParameterInfo[] pars = method.GetParameters();
                object[] values = new object[pars.Length];
                for (int i = 0; i < pars.Length; i++)
                {
                    Type pt = pars[i].ParameterType;
                    // Parameters are matched by type, not by name: (object[] a, string cs, int t,
                    // bool b) gets Args, ConnectionString, ConnectionType and false, two string
                    // parameters would both get the connection string, and any other reference
                    // type gets null.
                    if (pt == typeof(object[])) values[i] = Args;
                    else if (pt == typeof(string)) values[i] = ConnectionString;
                    else if (pt == typeof(int)) values[i] = ConnectionType;
                    else values[i] = pt.IsValueType ? Activator.CreateInstance(pt) : null;
                }

                // An instance method needs a parameterless constructor on its type; without one
                // Activator throws and the general catch records the message.
                object target = method.IsStatic ? null : Activator.CreateInstance(method.DeclaringType);
                // A null return becomes an empty table, so a successful run never gives back null.
                result = (DataTable)method.Invoke(target, values) ?? new DataTable();
            }
            catch (TargetInvocationException ex)
            {
                // Invoke wraps whatever the script throws, so the inner message is kept to show
                // the script's own error.
                dtErrors.Rows.Add(ex.InnerException != null ? ex.InnerException.Message : ex.Message);
            }
            catch (Exception ex)
            {
                dtErrors.Rows.Add(ex.Message);
            }
            return result;
        }
        #endregion

        #region Password and XML encryption
        /// <summary>Encrypts a text with the key; the same text and key always give the same hex string.</summary>
        public static string EncPass(string Text, string Key)
        {
            // KeyedAes fixes both key and IV from Key, so the output depends only on Text and Key.
            // With the default CBC mode and PKCS7 padding, a 5-byte text gives one 16-byte block
            // (32 hex digits) and a 16-byte text gives two blocks (64 digits).
            using (Aes aes = KeyedAes(Key))
            using (ICryptoTransform enc = aes.CreateEncryptor())
            {
                byte[] plain = Encoding.UTF8.GetBytes(Text ?? "");
                byte[] cipher = enc.TransformFinalBlock(plain, 0, plain.Length);
                StringBuilder hex = new StringBuilder(cipher.Length * 2);
                foreach (byte b in cipher)
                {
                    // X2 writes two upper-case digits per byte, which DecPass reads back in pairs.
                    hex.Append(b.ToString("X2"));
                }
                return hex.ToString();
            }
        }

        /// <summary>Decrypts what EncPass gave with the same key.</summary>
        public static string DecPass(string Text, string Key)
        {
            string hex = (Text ?? "").Trim();
            // Each pair of hex digits is one byte; with 33 digits, the division gives 16 bytes and
            // the last digit is dropped.
            byte[] cipher = new byte[hex.Length / 2];
            for (int i = 0; i < cipher.Length; i++)
            {
                cipher[i] = Convert.ToByte(hex.Substring(i * 2, 2), 16);
            }
            using (Aes aes = KeyedAes(Key))
            using (ICryptoTransform dec = aes.CreateDecryptor())
            {
                return Encoding.UTF8.GetString(dec.TransformFinalBlock(cipher, 0, cipher.Length));
            }
        }

        private static Aes KeyedAes(string Key)
        {
            Aes aes = Aes.Create();
            using (SHA256 sha = SHA256.Create())
            {
                // SHA-256 gives 32 bytes, so the key is AES-256, and the IV is the first 16 of
                // those bytes reversed, tied to the key. A null key hashes like an empty one.
                byte[] hash = sha.ComputeHash(Encoding.UTF8.GetBytes(Key ?? ""));
                aes.Key = hash;
                aes.IV = hash.Take(16).Reverse().ToArray();
            }
            // The caller owns the returned Aes and disposes it.
            return aes;
        }

        /// <summary>Sets the key of the encrypted XML files from the user name and password.</summary>
        public static void XMLEncryptor(string userNm, string Passwd)
        {
            username = userNm ?? "";
            password = Passwd ?? "";
            using (MD5 md5 = MD5.Create())
            {
                // MD5 gives 16 bytes, so the file key is AES-128 and the IV has its needed 16
                // bytes; swapping name and password makes the IV differ from the key.
                md5Key = md5.ComputeHash(Encoding.UTF8.GetBytes(username + password));
                md5IV = md5.ComputeHash(Encoding.UTF8.GetBytes(password + username));
                // The signature, a hash of key and IV, becomes the file head so wrong credentials
                // are caught before decrypting.
                signature = md5.ComputeHash(md5Key.Concat(md5IV).ToArray());
            }
            // Empty values still produce a key; only validParameters shows whether both were
            // given.
            validParameters = username != "" && password != "";
        }

        /// <summary>Writes the DataSet (schema and data) encrypted with the key XMLEncryptor set.</summary>
        public static void WriteEncryptedXML(DataSet ds, string fileName)
        {
            // md5Key stays null until XMLEncryptor runs, so this guard enforces the call order.
            if (md5Key == null)
            {
                throw new InvalidOperationException("No user name and password set for the encrypted XML.");
            }
            using (FileStream fs = new FileStream(fileName, FileMode.Create, FileAccess.Write))
            {
                // The 16-byte signature is written in plain before the CryptoStream wraps the
                // file.
                fs.Write(signature, 0, signature.Length);
                using (Aes aes = Aes.Create())
                using (ICryptoTransform enc = aes.CreateEncryptor(md5Key, md5IV))
                using (CryptoStream cs = new CryptoStream(fs, enc, CryptoStreamMode.Write))
                {
                    // Writing the schema lets ReadEncryptedXML rebuild tables and column types;
                    // disposing the CryptoStream writes the final padded block.
                    ds.WriteXml(cs, XmlWriteMode.WriteSchema);
                }
            }
        }

        /// <summary>Reads a DataSet that WriteEncryptedXML wrote with the same user name and password.</summary>
        public static DataSet ReadEncryptedXML(string fileName)
        {
            if (md5Key == null)
            {
                throw new InvalidOperationException("No user name and password set for the encrypted XML.");
            }
            DataSet ds = new DataSet();
            using (FileStream fs = new FileStream(fileName, FileMode.Open, FileAccess.Read))
            {
                byte[] head = new byte[signature.Length];
                // A file shorter than the signature, or with a different head, fails here before
                // any decryption.
                if (fs.Read(head, 0, head.Length) != head.Length || !head.SequenceEqual(signature))
                {
                    throw new CryptographicException("The user name or password does not open this file.");
                }
                using (Aes aes = Aes.Create())
                using (ICryptoTransform dec = aes.CreateDecryptor(md5Key, md5IV))
                using (CryptoStream cs = new CryptoStream(fs, dec, CryptoStreamMode.Read))
                {
                    // The stream now sits just past the signature, so decryption starts at the
                    // first cipher block.
                    ds.ReadXml(cs, XmlReadMode.ReadSchema);
                }
            }
            return ds;
        }
        #endregion
    }
}
