// Stand-in for the string protection's run-time, which is not part of this program. The strings
// it guards stay hidden: Decode hands back the text it is given and decodes nothing.
internal static class StringDecoder
{
    internal static string Decode(string text)
    {
        return text;
    }
}
