using System.Configuration;

namespace The_Padlock.My
{
    internal sealed partial class MySettings
    {
        /// <summary>
        /// Mono's settings provider writes a value that holds its default, or that this run never
        /// read, as an empty one, which reads back as "" (a Language that no caption set matches);
        /// setting each value to itself first makes it write the value itself.
        /// </summary>
        public override void Save()
        {
            foreach (SettingsPropertyValue value in PropertyValues)
            {
                value.PropertyValue = value.PropertyValue;
            }
            base.Save();
        }
    }
}
