using System;
using SolraDex.AlyCE.Presentation;
using Xunit;

namespace Utilities.Tests
{
    /// <summary>
    /// 143: enable trees, status management and design-by-contract on values made here.
    /// </summary>
    public class PresentationTests
    {
        [Fact]
        public void EnableTree_EvaluatesAndSetsByOwner()
        {
            object save = new object(), valid = new object(), dirty = new object();
            var root = FactoryWellKnownEnableComponents.CreateOneLevelComposite(EnableComponentOperator.AND,
                FactoryWellKnownEnableComponents.CreateSimpleLeaf(new EnableValue(true), save),
                FactoryWellKnownEnableComponents.CreateOneLevelComposite(EnableComponentOperator.OR,
                    FactoryWellKnownEnableComponents.CreateSimpleLeaf(new EnableValue(false), valid),
                    FactoryWellKnownEnableComponents.CreateSimpleLeaf(new EnableValue(false), dirty)));
            var behaviour = FactoryWellKnownBehaviours.CreateEnableBehaviourWithSpecificTypes(root);

            Assert.False(behaviour.IsEnabled);
            Assert.True(behaviour.SetValue(dirty, new EnableValue(true)));
            Assert.True(behaviour.IsEnabled);
            Assert.Same(dirty, behaviour.FindLeaf(dirty).Owner);
            Assert.Null(behaviour.FindLeaf(new object()));
            Assert.False(behaviour.SetValue(new object(), new EnableValue(false)));

            // Evaluation works on copies: the leaves keep their values.
            Assert.True(behaviour.FindLeaf(save).Value.IsEnabled);
            Assert.Throws<ArgumentException>(() => new EnableLogicalEvaluationVisitor().Visit(
                FactoryWellKnownEnableComponents.CreateOneLevelComposite(EnableComponentOperator.OR)));
        }

        [Fact]
        public void StatusManager_LoadAndError_FollowTheirContract()
        {
            var manager = StatusManager.CreateWithEveryAllowedStatus();

            manager.StartLoading("Reading");
            manager.StartLoading("Second");
            Assert.True(manager.IsStarted(AvailableStatus.Load));
            Assert.Equal("Reading", manager.GetDescription(AvailableStatus.Load));
            manager.StopLoading();
            Assert.Equal("", manager.GetDescription(AvailableStatus.Load));

            var error = Assert.Throws<ErrorStatusException>(() => manager.StartErrorWithException("Broken"));
            Assert.Equal("Status is Error: Broken", error.Message);
            Assert.True(manager.IsStarted(AvailableStatus.Error));
            error.Restore();
            Assert.False(manager.IsStarted(AvailableStatus.Error));

            Assert.Throws<PreconditionFailedException>(() => manager.StartError(""));
            var onlyLoad = StatusManager.Create(new[] { AvailableStatus.Load });
            var failed = Assert.Throws<PreconditionFailedException>(() => onlyLoad.StopError());
            Assert.Equal("Precondition failed: Error-status availability", failed.Message);
        }

        [Fact]
        public void StatusManagementBehaviour_TurnsAFailureIntoTheErrorStatus()
        {
            var behaviour = StatusManagementBehaviour.Create();

            var ran = false;
            behaviour.Execute(() => { ran = true; }, "Loading");
            Assert.True(ran);
            Assert.False(behaviour.StatusManager.IsStarted(AvailableStatus.Load));
            Assert.False(behaviour.StatusManager.IsStarted(AvailableStatus.Error));

            Func<int> failing = () => { throw new InvalidOperationException("no data"); };
            Assert.Equal(0, behaviour.Execute(failing, "Loading"));
            Assert.False(behaviour.StatusManager.IsStarted(AvailableStatus.Load));
            Assert.True(behaviour.StatusManager.IsStarted(AvailableStatus.Error));
            Assert.Equal("no data", behaviour.StatusManager.GetDescription(AvailableStatus.Error));
        }

        [Fact]
        public void StatusManagementBehaviour_StopsLoadingWhenAFunctionReturns()
        {
            var behaviour = StatusManagementBehaviour.Create();

            Assert.Equal(5, behaviour.Execute(() => 5, "Loading"));
            Assert.False(behaviour.StatusManager.IsStarted(AvailableStatus.Load));

            Assert.Equal(7, behaviour.Execute(() => System.Threading.Tasks.Task.FromResult(7), "Loading").Result);
            Assert.False(behaviour.StatusManager.IsStarted(AvailableStatus.Load));
            Assert.False(behaviour.StatusManager.IsStarted(AvailableStatus.Error));
        }

        [Fact]
        public void DescriptiveBehaviour_UsesFallbackAndRejectsTypesNotAllowed()
        {
            var descriptions = DescriptiveBehaviour.Create(new[] { DescriptionType.ShortDescription });

            Assert.Equal("Codice", descriptions.GetDescription(DescriptionType.ShortDescription, "Codice"));
            Assert.True(descriptions.SetDescription(DescriptionType.ShortDescription, "Cod."));
            Assert.False(descriptions.SetDescription(DescriptionType.ShortDescription, "Cod."));
            Assert.False(descriptions.SetDescription(DescriptionType.LongDescription, "Codice articolo"));
            Assert.Equal("Cod.", descriptions.GetDescription(DescriptionType.ShortDescription));
            Assert.Throws<ArgumentException>(() => descriptions.GetDescription(DescriptionType.LongDescription));
        }
    }
}
