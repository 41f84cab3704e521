// MlString.cs: ml.ml_string(id, text) gives string id from the "<assembly>.MultiLang" resources
// for the current UI culture. As in the VB module, text is not used.
using System.Reflection;
using System.Resources;

namespace MultiLang
{
    public class ml
    {
        public static ResourceManager ResMgr = new ResourceManager(Assembly.GetExecutingAssembly().GetName().Name + ".MultiLang", Assembly.GetExecutingAssembly());

        public static string ml_string(int StringID, string Text)
        {
            return ResMgr.GetString(StringID.ToString());
        }
    }
}
