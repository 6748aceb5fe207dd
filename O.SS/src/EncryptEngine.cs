  /*
   * Marks encrypted text with a leading "*". ConvertToEncrypted trims the text and leaves it plain
   * when encryption is off or when it starts with a digit, "-" plus a digit, or "*"; otherwise it
   * puts "*" before CryptorEngine.Encrypt's Base64 result. ConvertToDecrypted strips the marker
   * and decrypts, and ConvertTableDecrypt applies that to DataTable cells in place.
   */
  namespace O.SS;
  using Microsoft.VisualBasic;
  using Microsoft.VisualBasic.CompilerServices;
  using System;
  using System.Data;
  
  public class EncryptEngine {
      public static string ConvertToEncrypted(string text) {
          if (SharedVariables.UseEncryption) {
              text = text.Trim();
              if (text.Length == 0) return text;
              var a = Conversions.ToChar(text.Substring(0, 1));
              if (Conversions.ToString(a) == "-") {
                  try {
                      // A lone "-" makes this Substring throw, so "-" is returned as is, while
                      // "-5" is checked on its digit and stays plain.
                      a = Conversions.ToChar(text.Substring(1, 1));
                  } catch (Exception ex) {
                      return text;
                  }
              }
              if (char.IsNumber(a)) return text;
              // Text already marked is not encrypted a second time.
              if (Conversions.ToString(a) == "*") return text;
              var n = CryptorEngine.Encrypt(text, true);
              n = "*" + n;
              return n;
          } else {
              return text;
          }
      }
  
      public static string ConvertToDecrypted(string text) {
          if (text == null) return "";
          if (SharedVariables.UseEncryption) {
              text = text.Trim();
              if (text.Length == 0) return text;
              var d = Conversions.ToChar(text.Substring(0, 1));
              if (char.IsNumber(d)) return text;
              // Decrypt returns its input on failure, so an invalid "*abc" comes back as "abc".
              if (Conversions.ToString(d) == "*") {
                  text = text.Substring(1);
                  var text2 = CryptorEngine.Decrypt(text, true);
                  return text2;
              }
          }
          return text;
      }
  
      public static void ConvertTableDecrypt(ref DataTable myTable) {
          int i;
          int j;
          var text2 = "";
          for (i = 0; i <= myTable.Rows.Count - 1; i++) {
              for (j = 0; j <= myTable.Columns.Count - 1; j++) {
                  try {
                      text2 = myTable.Rows[i][j].ToString();
                      // Only string cells starting with "*" are changed; an empty string makes
                      // Substring throw and lands in the catch.
                      if (Operators.CompareString(myTable.Rows[i][j].GetType().ToString(), "System.String", false) == 0) if (Operators.CompareString(text2.Substring(0, 1), "*", false) == 0) myTable.Rows[i][j] = ConvertToDecrypted(text2);
                  } catch (Exception ex) {
                      myTable.Rows[i][j] = Conversions.ToString(text2);
                  }
              }
          }
      }
  }
