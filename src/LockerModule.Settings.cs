using System;
using System.Linq;
using System.Security.Cryptography;
using Microsoft.VisualBasic.CompilerServices;
using The_Padlock.My;

internal static partial class LockerModule
{
    private const int SaltSize = 16;
    private const int KeySize = 64;
    private const int Iterations = 210000;

    internal static MySettings Preferences
    {
        get
        {
            return MySettings.Default;
        }
    }

    /// <summary>The form in which Password is stored: Base64 of a random salt followed by the PBKDF2-SHA512 key of the password's UTF-8 bytes.</summary>
    internal static string HashPassword(string password)
    {
        byte[] salt = new byte[SaltSize];
        using (RandomNumberGenerator random = RandomNumberGenerator.Create())
        {
            random.GetBytes(salt);
        }
        return HashPassword(password, salt);
    }

    /// <summary>Whether the password derives, with the salt stored in Password, the key stored beside it.</summary>
    internal static bool PasswordMatches(string password)
    {
        byte[] stored = Convert.FromBase64String(Preferences.Password);
        return stored.Length == SaltSize + KeySize
            && Operators.CompareString(HashPassword(password, stored.Take(SaltSize).ToArray()), Preferences.Password, false) == 0;
    }

    private static string HashPassword(string password, byte[] salt)
    {
        using (Rfc2898DeriveBytes key = new Rfc2898DeriveBytes(password, salt, Iterations, HashAlgorithmName.SHA512))
        {
            return Convert.ToBase64String(salt.Concat(key.GetBytes(KeySize)).ToArray());
        }
    }
}
