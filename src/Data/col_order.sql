-- col_order.mdb: saved grid layouts (Class_Col_Order): font, alternating colour and the column
-- order, widths, visibility, captions and alignment of each grid, comma-separated. Starts empty.

create table [列顺序表] (
  id integer primary key autoincrement,
  [表名] text(255) default '',
  [列顺序] text default '',
  [列宽度] text default '',
  [列显示] text default '',
  [列名称] text default '',
  [列对齐] text default ''
);
create table [表字体] (
  id integer primary key autoincrement,
  [表名] text(255) default '',
  [字体名] text(255) default '',
  [大小] double default 9,
  [样式] text(255) default ''
);
create table [参数] (
  id integer primary key autoincrement,
  [表名] text(255) default '',
  [项目] text(255) default '',
  [值] text(255) default ''
);
