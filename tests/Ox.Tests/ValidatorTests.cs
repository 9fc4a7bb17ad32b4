using System;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Helpers;
using Xunit;

namespace Ox.Tests
{
    /// <summary>The rules of the entity validators, run as the proxy runs them before a call.</summary>
    public class ValidatorRuleTests
    {
        private static IResult Validate(object entity)
        {
            return ServiceValidatorHelper.GetServiceValidator(entity).Validate(entity);
        }

        [Fact]
        public void NameLengthIsCheckedAtItsLimit()
        {
            IBrandEntity brand = EntityFactories.BrandFactory.NewBrandEntity();
            brand.Name = new string('b', 100);
            Assert.False(Validate(brand).IsError);

            brand.Name = new string('b', 101);
            IResult result = Validate(brand);
            Assert.True(result.IsError);
            Assert.Equal("The brand name is too long: \"" + brand.Name + "\" (at most 100 characters).", result.ErrorDetails);
        }

        [Fact]
        public void NegativeIdentifierIsRefusedAndMessagesAddUp()
        {
            IBrandEntity brand = EntityFactories.BrandFactory.NewBrandEntity();
            brand.Name = new string('b', 101);
            brand.OxId = -1;
            IResult result = Validate(brand);
            Assert.True(result.IsError);
            Assert.Equal(2, result.ErrorDetails.Split('\n').Length);
            Assert.Contains("(OxId) -1", result.ErrorDetails);
        }

        [Fact]
        public void BreakIsErrorStopsAtTheFirstFailedRule()
        {
            IImageGalleryIdEntity image = EntityFactories.ImageGalleryFactory.NewImageGalleryIdEntity();
            image.Name = new string('n', 300);
            image.FileName = "shoes.exe";
            IResult result = Validate(image);
            Assert.True(result.IsError);
            Assert.Single(result.ErrorDetails.Split('\n'));
        }

        [Fact]
        public void OnlyTheKnownPaymentStatusesFilterTheOrderList()
        {
            IOrderListEntity list = EntityFactories.OrderFactory.NewOrderListEntity();
            list.PaymentStatusCode = 14;
            Assert.False(Validate(list).IsError);

            list.PaymentStatusCode = 15;
            IResult result = Validate(list);
            Assert.True(result.IsError);
            Assert.Equal("The payment status ID is invalid.", result.ErrorDetails);
        }

        [Fact]
        public void PeriodIsComparedOnTheDateOnly()
        {
            IOrderPeriodEntity period = EntityFactories.OrderFactory.NewOrderPeriodEntity();
            period.StartDate = new DateTime(2011, 12, 28, 0, 0, 1);
            period.EndDate = new DateTime(2011, 12, 29);
            Assert.False(Validate(period).IsError);

            period.StartDate = new DateTime(2011, 12, 27, 23, 59, 59);
            IResult result = Validate(period);
            Assert.True(result.IsError);
            Assert.StartsWith("The start date is earlier than the minimum", result.ErrorDetails);
        }

        [Fact]
        public void NewUserNeedsAValidEmail()
        {
            IUserEntity user = EntityFactories.UserFactory.NewUserEntity();
            user.Email = "ada@example";
            Assert.True(Validate(user).IsError);

            user.Email = "ada@example.com";
            IResult result = Validate(user);
            Assert.False(result.IsError, result.ErrorDetails);
        }
    }
}
