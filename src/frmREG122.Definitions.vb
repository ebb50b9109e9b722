' Declares the shared constants, enums and plan-record structure for the partial frmREG122 form,
' plus a helper that resets its repeat-entry inputs. HOLIDAY_ID classifies days, LIST_MONTH
' ordinals double as column positions in the month list, and PlanInfo bundles the fields of one
' plan row with a Clear reset.
Imports System
Imports GrapeCity.Win
Imports GrapeCity.Win.Input

Partial Public Class frmREG122
    Inherits frmBase

#Region "定数宣言"
#Region "Private定数宣言"
    '-----------------------------------------------------------
    'Table定数部
    '-----------------------------------------------------------
    '-----------------------------------------------------------
    'Form定数部
    '-----------------------------------------------------------
#Region "PG内定数定義"
#Region "列挙体"
    '31.9.27 NEW STA 休日マスタを追加
    'For 不具合No.2 Start 2015/01/07
    '祝日区分ID
    Private Enum HOLIDAY_ID As Integer
        NORMAL = 0                              '通常日
        HOLIDAY                                 '休日
        ''' <summary>
        ''' HOLIDAY_WORK is pinned to 3, so value 2 is skipped while HOLIDAY follows NORMAL as 1.
        ''' </summary>
        HOLIDAY_WORK = 3                        '振替休日
    End Enum
    'For 不具合No.2 End 2015/01/07
    '31.9.27 NEW END
    '31.10.26 NEW STA	リストデータを時間別表示にする。
    '表示月リスト列
    Private Enum LIST_MONTH As Integer
        DAY = 0                                 '日
        STATE_NORMAL                            '通常
        STATE_HOLIDAY                           '休日
        STATE_HOLIDAY_WORK                      '振替休日
        WORK_START                              '勤務開始
        WORK_END                                '勤務終了
        MEMO                                    'メモ
    End Enum

    '表示月リスト列の位置
    Private Const POS_DATE As Integer = LIST_MONTH.DAY
    ''' <summary>
    ''' Each POS_ constant equals its LIST_MONTH ordinal, for example POS_MEMO is 6, so reordering
    ''' the enum shifts every column position.
    ''' </summary>
    Private Const POS_NORMAL As Integer = LIST_MONTH.STATE_NORMAL
    Private Const POS_HOLIDAY As Integer = LIST_MONTH.STATE_HOLIDAY
    Private Const POS_HOLIDAY_WORK As Integer = LIST_MONTH.STATE_HOLIDAY_WORK
    Private Const POS_WORK_START As Integer = LIST_MONTH.WORK_START
    Private Const POS_WORK_END As Integer = LIST_MONTH.WORK_END
    Private Const POS_MEMO As Integer = LIST_MONTH.MEMO

    '表示リスト列
    Private Enum LIST_VIEW As Integer
        CONTENTS = 0                            '内容
        START_COL                               '開始位置
    End Enum

    '勤務種別ファンクションＩＤ
    Private Enum WORK_KIND_FUNC_ID As Integer
        NORMAL = 0
        HOLIDAY
        ''' <summary>
        ''' Here HOLIDAY_WORK is 2, unlike HOLIDAY_ID where it is 3, so the two enums cannot be
        ''' swapped for each other.
        ''' </summary>
        HOLIDAY_WORK
    End Enum
    '31.12.10 NEW END
#End Region
#End Region
#End Region
#End Region

    Private Structure PlanInfo
        Public blnExists As Boolean
        Public dtPlanDt As DateTime
        Public strUserCd As String
        Public lngDetailNo As Long
        Public dtiStartDate As DateTime
        Public dtiEndDate As DateTime
        Public strContents As String
        Public strWorkKindNm As String

        Friend Sub Clear()
            blnExists = False
            ' Assigning Nothing to a DateTime gives its default value, DateTime.MinValue, not a
            ' null.
            dtPlanDt = Nothing
            dtiStartDate = Nothing
            dtiEndDate = Nothing
            strUserCd = String.Empty
            lngDetailNo = 0
            strContents = String.Empty
            strWorkKindNm = String.Empty
        End Sub
    End Structure

    ''' <summary>
    ''' Clears the date range, weekday and holiday inputs, then passes 1 when blnEdit is True or 2
    ''' otherwise to G_fncSetInputManConfig for the end date. It enables both checkboxes only when
    ''' blnEdit is True.
    ''' </summary>
    Private Function P_fncClearRep(ByVal blnEdit As Boolean) As Boolean
        Try
            idaPlanDtFrom.Value = Nothing
            idaPlanDtTo.Value = Nothing
            chkWeek.Checked = False
            iedWeek.Text = String.Empty
            chkInHoliday.Checked = False
            G_fncSetInputManConfig(idaPlanDtTo, IIf(blnEdit, 1, 2))
            chkWeek.Enabled = blnEdit
            chkInHoliday.Enabled = blnEdit
            ' chkInHoliday was cleared above but ends up checked whenever blnEdit is True.
            chkInHoliday.Checked = blnEdit
        Catch ex As Exception
            ' Rethrows with the original stack trace, so the caller must handle the failure.
            Throw
        End Try
    End Function
End Class
