/*
 * Plain mutable record for one row of tabs: the constructor sets a tab count, a flag starts true,
 * and start and end indices start at -1; no member checks the values or relates them to each
 * other.
 */
namespace SharpLibrary.WinControls {
	internal class TabsRowHelper {
		
		private int numberOfTabs = -1;
		private bool canAcceptMoreTabs = true;
		private int startIndex = -1;
		private int endIndex = -1;

		public TabsRowHelper(int numberOfTabs) {
			this.numberOfTabs = numberOfTabs;
		}

		public int NumberOfTabs {
			get {
				return numberOfTabs;
			}
			set { 
				numberOfTabs = value;
			}
		}

		public bool CanAcceptMoreTabs {
			get { 
				return canAcceptMoreTabs;
			}
			set {
				canAcceptMoreTabs = value;
			}
		}

		public int StartIndex {
			get { 
				return startIndex;
			}
			set {
				startIndex = value;
			}
		}

		public int EndIndex {
			
			get { 
				return endIndex;
			}
			set {
				endIndex = value;
			}
		}
	}
}
