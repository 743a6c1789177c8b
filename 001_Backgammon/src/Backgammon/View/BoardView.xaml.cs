/*
 * Hosts the board: it reads the game and user ids from the page's query string, sets a
 * BoardViewModel as DataContext, and turns dragging stones between points into view-model updates.
 * The Drop handler records the source and target point indices in fields, which
 * ItemDroppedOnTarget then hands to UpdateRemainingMoves.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using Backgammon.Model;
using Backgammon.ViewModel;
using Microsoft.Windows;

namespace Backgammon.View
{
	public partial class BoardView : UserControl		
	{
		private int movedFrom = 0;
		private int movedTo = 0;
		public BoardView()
		{
			// Required to initialize variables
			InitializeComponent();			
			int gameID = -1;
			int userID=-1;
			// If an id fails to parse, the exception is swallowed and that id, with any not yet
			// parsed, stays -1.
			try
			{
				 gameID = int.Parse(HtmlPage.Document.QueryString["gameID"]);
				 userID = int.Parse(HtmlPage.Document.QueryString["userID"]);
				
			
			}
			catch (Exception)
			{
			}

			BoardViewModel vm = new BoardViewModel(gameID,userID);
			vm.RequestClose += this.vm_RequestClose;
			this.DataContext = vm;

		}

		private void vm_RequestClose(object sender, EventArgs e)
		{
			// Asks the browser, through script, to close the hosting window.
			HtmlPage.Window.Invoke("close");
		}

		
		private void ListBoxDragDropTarget_ItemDroppedOnTarget(object sender, ItemDragEventArgs e)
		{
			var vm = ((sender as FrameworkElement).Parent as FrameworkElement).DataContext as BoardViewModel;
			vm.HighlightClear();
			// Only a drop that took the item out of its source uses up a move; otherwise only the
			// highlights are cleared.
			if (e.DataRemovedFromDragSource)
				vm.UpdateRemainingMoves(movedFrom,movedTo);
		}
		
		private void ListBoxDragDropTarget_Drop(object sender, Microsoft.Windows.DragEventArgs e)
		{
			BoardViewModel vm = ((sender as FrameworkElement).Parent as FrameworkElement).DataContext as BoardViewModel;

			PointInfo from = (((e.Data.GetData("System.Windows.Controls.ItemDragEventArgs") as ItemDragEventArgs).DragSource as FrameworkElement).DataContext as PointInfo);
			PointInfo to = (sender as FrameworkElement).DataContext as PointInfo;

			//if it is needed, send Red back to middle
			if (to.ItemsSource.CountValues(1) == 1)
			{
				// Works by position: the item at index 0 is removed, and a 1 is added to the point
				// bound to lstTarget27.
				to.ItemsSource.RemoveAt(0);
				(lstTarget27.DataContext as PointInfo).ItemsSource.Add(1);
			}


			movedFrom = from.Index;
			movedTo = to.Index;
			
		}

		private void Button_Click(object sender, RoutedEventArgs e)
		{
			HtmlPage.Window.Navigate(new Uri("http://localhost:2314/BackgammonAdviserMVVMTestPage.aspx"),"_blank"
				, "directories=no,location=no,menubar=no,status=no,toolbar=no,resizable=no,scrollbars=no,width=500,height=500");
		}
	}
}
