using System;
using System.Security.Cryptography;
using System.Text;
using The_Padlock.My;

internal static partial class LockerModule
{
    internal static MySettings Preferences
    {
        get
        {
            return MySettings.Default;
        }
    }

    /// <summary>The form in which Password is stored and LockForm checks it: Base64 of the SHA-512 of the UTF-8 bytes.</summary>
    internal static string HashPassword(string password)
    {
        using (SHA512CryptoServiceProvider sha = new SHA512CryptoServiceProvider())
        {
            return Convert.ToBase64String(sha.ComputeHash(new UTF8Encoding().GetBytes(password)));
        }
    }
}
