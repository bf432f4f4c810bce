/*
 * A new PlayController over a new PlayContext, with no licence set up, must throw
 * LicenseException.
 */
using System.ComponentModel;
using Solrivel.Visco.Baseball;
using Xunit;

namespace Solrivel.Tests
{
    public class LicenceTests
    {
        [Fact]
        public void PlayControllerIsRefusedWithoutALicence()
        {
            Assert.Throws<LicenseException>(() => new PlayController(new PlayContext()));
        }
    }
}
