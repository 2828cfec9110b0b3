/*
 * Numbers the document attributes that can be picked. Each member has an explicit value, so the
 * numbers do not follow declaration order, and a stored or compared number keeps its meaning only
 * while these values stay unchanged.
 */
namespace LanbeTor {

  /// <summary>
  /// Identifiers of the document attributes available for selection
  /// </summary>
  public enum SelectAttribID {
    /// <summary>
    /// Database is 0, so default(SelectAttribID) and any unset field of this type both mean
    /// nrSelAttrDatabase.
    /// </summary>
    nrSelAttrDatabase = 0,
    nrSelAttrDocNum = 1,
    nrSelAttrVersion = 2,
    nrSelAttrDescription = 3,
    nrSelAttrName = 4,
    nrSelAttrAuthor = 5,
    nrSelAttrOperator = 6,
    nrSelAttrType = 7,
    nrSelAttrClass = 8,
    nrSelAttrSubClass = 9,
    nrSelAttrEditDate = 10,
    nrSelAttrCreateDate = 11,
    nrSelAttrRetainDays = 12,
    nrSelAttrSize = 13,
    nrSelAttrIndexable = 14,
    nrSelAttrIsRelated = 15,
    nrSelAttrLocation = 16,
    nrSelAttrDefaultSecurity = 17,
    nrSelAttrLastUser = 18,
    nrSelAttrInUseBy = 19,
    nrSelAttrNetNode = 20,
    nrSelAttrInUse = 21,
    nrSelAttrCheckedOut = 22,
    nrSelAttrArchived = 23,
    nrSelAttrComments = 24,
    /// <summary>
    /// Custom fields follow value = N + 24, so Custom1 is 25 and Custom30 is 54. The values 55 to
    /// 59 have no name, but casting such an int still produces a SelectAttribID.
    /// </summary>
    nrSelAttrCustom1 = 25,
    nrSelAttrCustom2 = 26,
    nrSelAttrCustom3 = 27,
    nrSelAttrCustom4 = 28,
    nrSelAttrCustom5 = 29,
    nrSelAttrCustom6 = 30,
    nrSelAttrCustom7 = 31,
    nrSelAttrCustom8 = 32,
    nrSelAttrCustom9 = 33,
    nrSelAttrCustom10 = 34,
    nrSelAttrCustom11 = 35,
    nrSelAttrCustom12 = 36,
    nrSelAttrCustom13 = 37,
    nrSelAttrCustom14 = 38,
    nrSelAttrCustom15 = 39,
    nrSelAttrCustom16 = 40,
    nrSelAttrCustom17 = 41,
    nrSelAttrCustom18 = 42,
    nrSelAttrCustom19 = 43,
    nrSelAttrCustom20 = 44,
    nrSelAttrCustom21 = 45,
    nrSelAttrCustom22 = 46,
    nrSelAttrCustom23 = 47,
    nrSelAttrCustom24 = 48,
    nrSelAttrCustom25 = 49,
    nrSelAttrCustom26 = 50,
    nrSelAttrCustom27 = 51,
    nrSelAttrCustom28 = 52,
    nrSelAttrCustom29 = 53,
    nrSelAttrCustom30 = 54,
    /// <summary>
    /// Description entries follow value = N + 59 only for Custom1 to Custom12, so
    /// Custom12Description is 71. The next two numbers go to Custom29Description and
    /// Custom30Description, and Custom13 to Custom28 have no description entry.
    /// </summary>
    nrSelAttrCustom1Description = 60,
    nrSelAttrCustom2Description = 61,
    nrSelAttrCustom3Description = 62,
    nrSelAttrCustom4Description = 63,
    nrSelAttrCustom5Description = 64,
    nrSelAttrCustom6Description = 65,
    nrSelAttrCustom7Description = 66,
    nrSelAttrCustom8Description = 67,
    nrSelAttrCustom9Description = 68,
    nrSelAttrCustom10Description = 69,
    nrSelAttrCustom11Description = 70,
    nrSelAttrCustom12Description = 71,
    nrSelAttrCustom29Description = 72,
    nrSelAttrCustom30Description = 73,
    nrSelAttrAuthorDescription = 74,
    nrSelAttrOperatorDescription = 75,
    nrSelAttrTypeDescription = 76,
    nrSelAttrClassDescription = 77,
    nrSelAttrSubClassDescription = 78,
    nrSelAttrLastUserDescription = 79,
    nrSelAttrInUseByDescription = 80,
    /// <summary>
    /// From 81 on, the numbers run without gaps up to 90, the highest value.
    /// </summary>
    nrSelAttrEditTime = 81,
    nrSelAttrAppExtension = 82,
    nrSelAttrFullText = 83,
    nrSelAttrImportApp = 84,
    nrSelAttrGroup = 85,
    nrSelAttrExternalUser = 86,
    nrSelAttrLocalUser = 87,
    nrSelAttrAllUser = 88,
    nrSelAttrExternalGroup = 89,
    nrSelAttrLocalGroup = 90
  }
}
