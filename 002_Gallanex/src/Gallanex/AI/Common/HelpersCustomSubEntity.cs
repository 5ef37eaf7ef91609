/*
 * Finds the parent of an ACT custom sub-entity record using two fields stored on the record
 * itself, ParentEntityName and ParentEntityID, which are read through the record's own manager.
 * The name is looked up first as a custom entity name and then as a sub-entity display name. The
 * matching descriptor gives a manager, which either fetches the parent by ID or, in the second
 * method, is returned to the caller. A missing field, an unknown name or an empty lookup returns
 * null instead of throwing.
 */
using System;

using Act.Framework;
using Act.Framework.CustomEntities;
using Act.Shared.Collections;

namespace Gallanex.AI.Common
{
    public static class HelpersCustomSubEntity
    {
        /// <summary>
        /// Returns the parent record, or null at the first step that finds nothing.
        /// </summary>
        public static CustomSubEntity GetParentEntityItemACT(ActFramework hostFramework, CustomSubEntity subEntityItem, CustomSubEntityManager<CustomSubEntity> entityManager)
        {
            try
            {
                string parentEntityName = string.Empty;
                Guid parentEntityId = Guid.Empty;

                // 1️⃣ get ParentEntityName
                foreach (CustomEntityFieldDescriptor fieldDescriptor in entityManager.GetFieldDescriptors())
                {
                    // The alias match is exact and case-sensitive, and the first descriptor with
                    // that alias wins.
                    if (fieldDescriptor.Alias == "ParentEntityName")
                    {
                        parentEntityName = Convert.ToString(fieldDescriptor.GetValue(subEntityItem));
                        break;
                    }
                }

                if (string.IsNullOrEmpty(parentEntityName))
                {
                    return null;
                }

                // 2️⃣ get ParentEntityID
                foreach (CustomEntityFieldDescriptor fieldDescriptor in entityManager.GetFieldDescriptors())
                {
                    if (fieldDescriptor.Alias == "ParentEntityID")
                    {
                        // The value is turned into a string before parsing, so it is accepted
                        // whether it is stored as a Guid or as its string form. A null, DBNull or
                        // unparsable value ends the lookup with null.
                        object value = fieldDescriptor.GetValue(subEntityItem);

                        if (value == null || value == DBNull.Value ||
                            !Guid.TryParse(value.ToString(), out parentEntityId))
                        {
                            return null;
                        }
                        break;
                    }
                }

                // This is also reached when no descriptor has the ParentEntityID alias, because
                // parentEntityId then keeps its starting value of Guid.Empty.
                if (parentEntityId == Guid.Empty)
                {
                    return null;
                }

                // 3️⃣ get descriptor
                var descriptor = hostFramework.CustomEntities
                    .GetCustomEntityDescriptor(parentEntityName);

                // Fallback: compare the stored name with each sub-entity's DisplayName, ignoring
                // case, and take the first match; for example, a stored "projects" matches a
                // sub-entity shown as "Projects".
                if (descriptor == null)
                {
                    foreach (CustomEntityDescriptor subDescriptor in hostFramework.CustomEntities.GetCustomSubEntities())
                    {
                        if (string.Equals(subDescriptor.DisplayName, parentEntityName, StringComparison.OrdinalIgnoreCase))
                        {
                            descriptor = subDescriptor;
                            break;
                        }
                    }
                }

                if (descriptor == null)
                {
                    return null;
                }

                // 4️⃣ get parent manager
                var parentEntityManager = hostFramework.CustomEntities
                    .GetSubEntityManager<CustomSubEntity>(descriptor);

                if (parentEntityManager == null)
                {
                    return null;
                }

                // 5️⃣ get parent by ID
                var parentEntityList = parentEntityManager
                    .GetCustomEntitiesByID(null, new Guid[] { parentEntityId });

                if (parentEntityList == null || parentEntityList.Count == 0)
                {
                    return null;
                }

                // A single result is returned without checking its ID.
                if (parentEntityList.Count == 1)
                {
                    return parentEntityList[0];
                }

                // When there are several results, the one whose ID equals the stored ID wins; if
                // none does, the method falls through to return null.
                foreach (CustomSubEntity parentEntity in parentEntityList)
                {
                    if (parentEntity.ID == parentEntityId)
                    {
                        return parentEntity;
                    }
                }
            }
            catch (Exception)
            {
                throw;
            }

            return null;
        }

        /// <summary>
        /// Runs the same name and descriptor steps as GetParentEntityItemACT but skips the ID, and
        /// returns the parent's manager. Returns null when the name is empty or matches no entity.
        /// </summary>
        public static CustomSubEntityManager<CustomSubEntity> GetParentEntityManagerACT(ActFramework hostFramework, CustomSubEntity subEntityItem, CustomSubEntityManager<CustomSubEntity> entityManager)
        {
            try
            {
                string parentEntityName = string.Empty;

                foreach (CustomEntityFieldDescriptor fieldDescriptor in entityManager.GetFieldDescriptors())
                {
                    if (fieldDescriptor.Alias == "ParentEntityName")
                    {
                        parentEntityName = Convert.ToString(fieldDescriptor.GetValue(subEntityItem));
                        break;
                    }
                }

                if (string.IsNullOrEmpty(parentEntityName))
                {
                    return null;
                }

                var descriptor = hostFramework.CustomEntities.GetCustomEntityDescriptor(parentEntityName);

                if (descriptor == null)
                {
                    foreach (CustomEntityDescriptor subDescriptor in hostFramework.CustomEntities.GetCustomSubEntities())
                    {
                        if (string.Equals(
                            subDescriptor.DisplayName,
                            parentEntityName,
                            StringComparison.OrdinalIgnoreCase))
                        {
                            descriptor = subDescriptor;
                            break;
                        }
                    }
                }

                if (descriptor == null)
                {
                    return null;
                }

                return hostFramework.CustomEntities
                    .GetSubEntityManager<CustomSubEntity>(descriptor);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
    }
}
