// Joins the profiles' older AutoMapper call expr.ResolveUsing<TResolver>(...) to the served package
// (AutoMapper 8.0.0), where the same mapping is called MapFrom<TResolver>(...). A ForMember whose
// options call ResolveUsing does not bind to AutoMapper's own ForMember, so it binds to this one,
// which hands the options a member expression that has ResolveUsing.
using System;
using System.Linq.Expressions;

namespace AutoMapper
{
    public static class ResolveUsingExtensions
    {
        public static IMappingExpression<TSource, TDestination> ForMember<TSource, TDestination, TMember>(
            this IMappingExpression<TSource, TDestination> mapping,
            Expression<Func<TDestination, TMember>> destinationMember,
            Action<ResolveUsingExpression<TSource, TDestination, TMember>> memberOptions)
        {
            return mapping.ForMember(destinationMember, expression => memberOptions(new ResolveUsingExpression<TSource, TDestination, TMember>(expression)));
        }
    }

    /// <summary>
    /// The member options of one destination member, with the resolver mappings under their older name.
    /// </summary>
    public sealed class ResolveUsingExpression<TSource, TDestination, TMember>
    {
        private readonly IMemberConfigurationExpression<TSource, TDestination, TMember> _expression;

        public ResolveUsingExpression(IMemberConfigurationExpression<TSource, TDestination, TMember> expression)
        {
            _expression = expression;
        }

        /// <summary>The member is resolved from the whole source object by the resolver.</summary>
        public void ResolveUsing<TValueResolver>()
            where TValueResolver : IValueResolver<TSource, TDestination, TMember>
        {
            _expression.MapFrom<TValueResolver>();
        }

        /// <summary>The member is resolved from one source member by the resolver.</summary>
        public void ResolveUsing<TValueResolver, TSourceMember>(Expression<Func<TSource, TSourceMember>> sourceMember)
            where TValueResolver : IMemberValueResolver<TSource, TDestination, TSourceMember, TMember>
        {
            _expression.MapFrom<TValueResolver, TSourceMember>(sourceMember);
        }
    }
}
