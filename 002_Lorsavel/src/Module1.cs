/*
 * Holds the program's entry point, whose Main does nothing.
 */
namespace Lorsavel {
    internal sealed class Module1 {
        // Methods
        public static void Main() {
            
        }
    }
}
