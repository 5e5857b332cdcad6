// Stand-in for the SAPI speech voice (ProgId SAPI.SpVoice). A speech device is not rebuilt:
// the voice takes the text and stays silent.
namespace SAPI
{
    public class SpVoice
    {
        public int Volume { get; set; } = 100;

        public int Speak(string Text, int Flags) => 0;

        // Nothing is spoken, so the speech is done at once.
        public bool WaitUntilDone(int msTimeout) => true;
    }
}
