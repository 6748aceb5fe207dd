  namespace O.SS;
  using Microsoft.VisualBasic;
  using System;
  using System.Text;
  using System.Configuration;
  using System.Security.Cryptography;
  using System.Data;
  using O.SS;
  
  public class SharedVariables {
      public static bool UseEncryption = true;
  }
  
  
  public class CryptorEngine {
      private static string key = "<encryption-key>";
  
      //Encrypt a string using TripleDES. Return a encrypted cipher Text
      public static string Encrypt(string toEncrypt, bool useHashing) {
          var toEncryptArray = Encoding.UTF8.GetBytes(toEncrypt);
          var settingsReader = new AppSettingsReader();
          byte[] keyArray;
          if (useHashing) {
              var hashmd5 = new MD5CryptoServiceProvider();
              keyArray = hashmd5.ComputeHash(Encoding.UTF8.GetBytes(key));
              hashmd5.Clear();
          } else {
              keyArray = Encoding.UTF8.GetBytes(key);
          }
          //set the secret key for the tripleDES algorithm
          var tdes = new TripleDESCryptoServiceProvider();
          tdes.Key = keyArray;
          tdes.Mode = CipherMode.ECB;
          tdes.Padding = PaddingMode.PKCS7;
          //mode of operation. there are other 4 modes.
          //We choose ECB(Electronic code Book)
          var cTransform = tdes.CreateEncryptor();
          //transform the specified region of bytes array to resultArray
          byte[] resultArray = cTransform.TransformFinalBlock(toEncryptArray, 0, toEncryptArray.Length);
          //Release resources held by TripleDes Encryptor
          tdes.Clear();
          //Return the encrypted data into unreadable string format
          return Convert.ToBase64String(resultArray, 0, resultArray.Length);
      }
  
      //Method to decrypt a cipher string. Returns the input unchanged if it cannot be decrypted
      public static string Decrypt(string cipherString, bool useHashing) {
          try {
              //get the byte code of the string
  
              var toEncryptArray = Convert.FromBase64String(cipherString);
              var settingsReader = new AppSettingsReader();
              byte[] keyArray;
              if (useHashing) {
                  var hashmd5 = new MD5CryptoServiceProvider();
                  keyArray = hashmd5.ComputeHash(Encoding.UTF8.GetBytes(key));
                  hashmd5.Clear();
              } else {
                  keyArray = Encoding.UTF8.GetBytes(key);
              }
              var tdes = new TripleDESCryptoServiceProvider();
              tdes.Key = keyArray;
              tdes.Mode = CipherMode.ECB;
              tdes.Padding = PaddingMode.PKCS7;
              var cTransform = tdes.CreateDecryptor();
              byte[] resultArray = cTransform.TransformFinalBlock(toEncryptArray, 0, toEncryptArray.Length);
              tdes.Clear();
              //Return the clear decrypted text
              return Encoding.UTF8.GetString(resultArray);
          } catch (Exception ex) {
              return cipherString;
          }
      }
  }
