using System.Diagnostics;
using Microsoft.VisualBasic;

[DebuggerNonUserCode]
[HideModuleName]
internal static partial class LockerModule
{
}
