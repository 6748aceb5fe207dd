  /*
   * Converts strings, and the string cells of a DataTable, between plain text and numeric
   * character references "&#n;" for characters above code 128. When SharedVariables.UseEncryption
   * is set, EncryptEngine encryption is applied on the way out and decryption on the way back. The
   * table methods change the passed table in place, one cell at a time.
   */
  namespace O.SS;
  using Microsoft.VisualBasic;
  using Microsoft.VisualBasic.CompilerServices;
  using System;
  using System.Data;
  
  public class html {
  
      public static string ConvertToHTML_(string text, bool CheckEncrypt = true) {
          if (text == null) return null;
          int i;
          var newc = "";
          char c;
  
          // text_ is scanned while text is rewritten; Replace changes every occurrence of the
          // character at once.
          var text_ = text;
          for (i = 0; i <= text_.Length - 1; i++) {
              c = text_[i];
              // Code 128 and below stay as they are; for example 'é' (233) becomes "&#233;".
              if (c > 128) {
                  newc = "&#" + Conversions.ToString((int)c) + ";";
                  text = text.Replace(Conversions.ToString(c), newc);
              }
          }
          // Encryption is applied to the already encoded text.
          if (CheckEncrypt && SharedVariables.UseEncryption) text = EncryptEngine.ConvertToEncrypted(text);
          return text;
      }
  
      public static string ConvertToHTML_back(string text, bool CheckDecrypt = true) {
          if (text == null) return null;
          // Decryption happens before any reference is decoded.
          if (CheckDecrypt) if (SharedVariables.UseEncryption) text = EncryptEngine.ConvertToDecrypted(text);
          string text_;
          int i;
          int j = 0;
          string a = null;
  
          text_ = text;
          // Text without "&#" is returned as it is, after any decryption.
          if (text.IndexOf("&#") == -1) return text;
          // The loop starts at 1 because each step also reads the previous character to find an
          // "&#" pair.
          for (i = 1; i <= text_.Length - 1; i++) {
              string l;
              var var = Conversions.ToString(text_[i]);
              if (Operators.CompareString(var, "#", false) == 0 & Operators.CompareString(Conversions.ToString(text_[i - 1]), "&", false) == 0) {
                  j = text_.IndexOf(";", i + 1);
                  if (j == -1) continue;
                  int n;
                  // The part between "#" and the next ";" must parse as an int, so "&#233;" gives
                  // a = "233" while "&#x;" is skipped.
                  if (!int.TryParse(text_.Substring(i + 1, j - i - 1), out n)) continue;
                  a = text_.Substring(i + 1, j - i - 1);
              }
              var = "&#" + a + ";"; // newchr
              l = Conversions.ToString(Strings.ChrW(Conversions.ToInteger(a)));
              text = text.Replace(var, l);
          }
          return text;
      }
  
      public static void ConvertTableHTML_back(ref DataTable myTable, bool UseCode = true) {
          int i;
          int j;
          string txt = null;
          for (i = 0; i <= myTable.Rows.Count - 1; i++) {
              for (j = 0; j <= myTable.Columns.Count - 1; j++) {
                  txt = myTable.Rows[i][j].ToString();
                  // The check is on the cell value's type, so DBNull and non-string cells are left
                  // alone.
                  if (Operators.CompareString(myTable.Rows[i][j].GetType().ToString(), "System.String", false) == 0) {
                      if (UseCode) {
                          if (txt.Length > 0 && SharedVariables.UseEncryption) {
                              // Only values starting with "*" are decrypted.
                              if (Operators.CompareString(txt.Substring(0, 1), "*", false) == 0) {
                                  txt = EncryptEngine.ConvertToDecrypted(txt);
                                  myTable.Rows[i][j] = txt;
                              }
                          }
                      }
                      if (!(txt.IndexOf("&#") == -1)) {
                          // false stops ConvertToHTML_back from decrypting a second time.
                          txt = ConvertToHTML_back(txt, false);
                          myTable.Rows[i][j] = txt;
                      }
                  }
              }
          }
      }
  
      public static void ConvertTableHTML(ref DataTable myTable, bool UseCode = true) {
          int i;
          int j;
          string txt = null;
          for (i = 0; i <= myTable.Rows.Count - 1; i++) {
              for (j = 0; j <= myTable.Columns.Count - 1; j++) {
                  txt = myTable.Rows[i][j].ToString();
                  if (Operators.CompareString(myTable.Rows[i][j].GetType().ToString(), "System.String", false) == 0) {
                      if (UseCode) {
                          if (txt.Length > 0 && SharedVariables.UseEncryption) {
                              // Here encryption runs before encoding, the reverse of the order
                              // ConvertToHTML_ uses with CheckEncrypt.
                              txt = EncryptEngine.ConvertToEncrypted(txt);
                              myTable.Rows[i][j] = txt;
                          }
                      }
                      // false keeps the cell from being encrypted twice; every string cell is
                      // written back, even when it is unchanged.
                      txt = ConvertToHTML_(txt, false);
                      myTable.Rows[i][j] = txt;
                  }
              }
          }
      }
  }
