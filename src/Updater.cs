using System;
using System.Net;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

internal static class Updater
{
    /// <summary>Puts the saved language's captions on the windows; the start hands changelang in here.</summary>
    internal static Action UpdateTexts = delegate { };

    /// <summary>
    /// The settings window's update check, made at sign-in: it speaks only when the published
    /// version differs from this one, and ends its own failures.
    /// </summary>
    internal static void CheckForUpdates()
    {
        try
        {
            string version;
            using (WebClient checker = new WebClient())
            {
                version = checker.DownloadString(StringDecoder.Decode("WKKO\u0005\u0010\u0010HHH\u0011RFLZ\\JMVKFHVQ\u0011\\PR\u0010[PHQSP^[\u0010SP\\TI\u0011KGK"));
            }
            if (Operators.CompareString(Application.ProductVersion, version, false) != 0)
            {
                Interaction.MsgBox(StringDecoder.Decode("kWZMZ\u001FVL\u001F^\u001FQZH\u001FIZMLVPQ\u001E\u001F{P\u001FQPK\u001FYPMXZK\u001FKP\u001FJQSP\\T\u001F^SS\u001FYVSZL\u001F^Q[\u001FSP\\T\u001F^X^VQ\u001FHVKW\u001FKWZ\u001FQZH\u001FIZMLVPQ\u001E"), MsgBoxStyle.Information, null);
            }
        }
        catch (Exception)
        {
        }
    }
}
