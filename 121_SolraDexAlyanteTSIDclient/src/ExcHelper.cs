/*
 * Flattens an exception chain into one string, with each message from outermost to innermost on
 * its own line, by recursing on InnerException; a null exception gives an empty string.
 */
using System;
using System.Text;
using System.Security.Cryptography;
using System.ServiceModel.Channels;
using System.Xml.Serialization;

namespace SolraDex.Alyante.TSIDclient
{
   public class ExcHelper
   {
      public static string FormatFullErrMessages(Exception e)
      {
         if (e == null) return string.Empty;

         StringBuilder sb = new StringBuilder();

         sb.Append(e.Message);
         if (e.InnerException != null)
         {
            sb.Append(System.Environment.NewLine);
            sb.Append(ExcHelper.FormatFullErrMessages(e.InnerException));
         }
         return sb.ToString();
      }

   }
}
