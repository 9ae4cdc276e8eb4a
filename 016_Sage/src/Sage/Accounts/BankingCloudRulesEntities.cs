/*
 * Asks the native entities provider for one page of entities of a type matching a filter, passing
 * both strings as narrow native copies. The returned vector is then converted into managed
 * EntityInfo objects.
 */
using BankCloudRulesWrapper;
using msclr.interop;
using Sage.Accounts.Integration;

namespace Sage.Accounts
{
    internal partial class BankingCloudRulesController
    {
        public virtual unsafe System.Collections.IList GetEntities(string entityType, string filter, int start, int count)
        {
            using (marshal_context context = new marshal_context())
            {
                std.EntityInfoVector entities;
                EntitiesProvider.GetEntities(m_entityProvider, context.marshal_as_char(entityType), context.marshal_as_char(filter), start, count, &entities);

                return Utils.NativeEntityInfoVectorToManagedEntityInfoList(&entities);
            }
        }
    }
}
