/*
 * Reads and writes whole text files; on an I/O error each method logs a fatal message and rethrows
 * a wrapped exception.
 */
using System;
using System.IO;

namespace SolraDex.Alyante.TSIDclient
{
   public class IOHelper
   {
      public static string WriteFile(string content, string fileName)
      {
         try
         {
            // StreamWriter creates or overwrites the file, and the using block flushes and closes
            // it before the path is returned.
            using (System.IO.StreamWriter writer = new System.IO.StreamWriter(fileName))
            {
               writer.Write(content);
            }
         }
         catch (Exception ex)
         {
            Singleton<Log4netAdapter>.Instance.Fatal("Error writing temp file: " + fileName);
            // The original exception is kept as InnerException, so ExcHelper.FormatFullErrMessages
            // can show both messages.
            throw new Exception("Error writing temp file: " + fileName, ex);            
         }
         return fileName;
      }

      public static string ReadFile(string fullFileName)
      {
         string txt = string.Empty;
         // A missing file is not an error: the method returns an empty string without logging
         // anything.
         if (File.Exists(fullFileName))
         {
            try
            {
               using (System.IO.StreamReader sr = new System.IO.StreamReader(fullFileName))
               {
                  txt = sr.ReadToEnd();
               }
            }
            catch (Exception ex)
            {
               Singleton<Log4netAdapter>.Instance.Fatal("Error reading file: " + fullFileName);
               throw new Exception("Error reading file: " + fullFileName, ex);               
            }
         }
         return txt;
      }
   }
}
