/*
 * Mutable holder for three values of independent types, set by the constructor.
 */
namespace Backgammon.Utils {
	public class Trio<T, U, K> {
		public Trio(T first, U second, K third) {
			First = first;
			Second = second;
			Third = third;
		}
		
		public T First { get; set; }
		
		public U Second { get; set; }
		
		public K Third { get; set; }
	}
}
