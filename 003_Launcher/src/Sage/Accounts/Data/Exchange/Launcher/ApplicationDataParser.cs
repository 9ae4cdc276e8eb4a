/*
 * Deserializes JSON text into T with Json.NET and turns any exception into T's default value.
 */
using System;
using Newtonsoft.Json;

namespace Sage.Accounts.Data.Exchange.Launcher
{
   public class ApplicationDataParser
   {
       public T Parse<T>(string applicationData)
       {
           try
           {
               return JsonConvert.DeserializeObject<T>(applicationData);
           }
           catch (Exception)
           {
               // Callers get null for reference types and zero for int, so they cannot tell a
               // parse failure from JSON that really held that value.
               return default(T);
           }
       }
   }
}
