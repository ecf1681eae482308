/*
 * Checks that setting SQL on the wrapper raises the wrapper's OnSQLChanged event with the wrapper
 * itself as the sender.
 */
using System.ComponentModel;
using AxInterop.ActiveQueryBuilderXControls;
using Xunit;

namespace AxWrappers.Tests
{
    public class AxActiveQueryBuilderXTests
    {
        [Fact]
        public void SqlSetOnTheControlRaisesOnSQLChangedWithTheWrapperAsSender()
        {
            // As in AxCtrlTests.CreateTable, the BeginInit and EndInit pair runs before the
            // handler is attached and the SQL is set.
            using (var builder = new AxActiveQueryBuilderX())
            {
                ((ISupportInitialize)builder).BeginInit();
                ((ISupportInitialize)builder).EndInit();
                object sender = null;
                builder.OnSQLChanged += (s, e) => sender = s;
                builder.SQL = "Select * From Kunden";
                Assert.Same(builder, sender);
            }
        }
    }
}
