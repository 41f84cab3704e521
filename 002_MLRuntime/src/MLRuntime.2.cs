/*
 * Keeps a process-wide list of handlers that subscribe through the static LanguageChanged event,
 * and calls them all when BroadcastLanguageChanged runs.
 */
namespace MLRuntime
{
    public class MlRuntime
    {
        public delegate void LanguageChangedEventHandler();
        private static LanguageChangedEventHandler LanguageChangedEvent;
        public static event LanguageChangedEventHandler LanguageChanged
        {
            // On a static accessor, Synchronized locks the type, so concurrent adds and removes
            // don't lose handlers.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add
            {
                LanguageChangedEvent += value;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove
            {
                LanguageChangedEvent -= value;
            }
        }

        public static void BroadcastLanguageChanged()
        {
            // With no subscribers the field is null, and the broadcast does nothing.
            if ((LanguageChangedEvent != null))
            {
                LanguageChangedEvent();
            }
        }
    }
}
