/*
 * Static event that BroadcastLanguageChanged raises for every subscriber, doing nothing when none
 * is subscribed.
 */
namespace MLRuntime
{
    public class MLRuntime
    {
        public delegate void LanguageChangedDelegate();
        public static event LanguageChangedDelegate LanguageChanged;
        public static void BroadcastLanguageChanged()
            => LanguageChanged?.Invoke();
    }
}
